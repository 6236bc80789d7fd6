''' <summary>
''' Fills the company combo box on Hlavni from data\firmy.txt in the current working directory. It
''' takes the second semicolon-separated field of each non-empty line, and any read error is shown
''' in a message box.
''' </summary>
Public Class ObsluhaFirmy

    Public Sub nactiFirmy()
        Dim pathFirmy As String = System.IO.Directory.GetCurrentDirectory & "\data\firmy.txt"
        ' The list is cleared first, so a repeated call does not duplicate entries and a missing
        ' file leaves the list empty.
        Hlavni.CBFirma.Items.Clear()
        Try
            If System.IO.File.Exists(pathFirmy) Then
                Using sr As System.IO.StreamReader = New System.IO.StreamReader(pathFirmy)
                    Do Until sr.EndOfStream
                        Dim line As String = sr.ReadLine()
                        If (line.Length > 0) Then
                            Dim arr As String() = line.Split(";")
                            ' Lines without a semicolon are skipped, and for "1;Alfa;x" only
                            ' "Alfa" is added.
                            If (arr.Length > 1) Then
                                Hlavni.CBFirma.Items.Add(arr(1))
                            End If
                        End If

                    Loop
                    sr.Close()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
