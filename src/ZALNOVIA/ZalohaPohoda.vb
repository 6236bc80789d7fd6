Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Záloha účetní jednotky mimo vlákno formuláře; výsledek hlásí DejVysl.
    ''' </summary>
    Public Class ZalohaPohoda
        ''' <summary>
        ''' Backs up the accounting unit on a background worker, shows any error in a message box,
        ''' and then reports success through DejVysl. ZalohaPohoda packs the arguments into an array
        ''' in a fixed order that DoWork unpacks by index. An exception in DoWork reaches
        ''' RunWorkerCompleted as e.Error instead of propagating.
        ''' </summary>
        Public Event DejVysl(ok As Boolean)
        Private WithEvents BGW As New BackgroundWorker

        ''' <summary>
        ''' Se skrytSQL je účetní jednotka soubor databáze v adresáři Data Pohody a kopíruje se do
        ''' adresáře Zalohy vedle něj; jinak ji zálohuje SQL server příkazem BACKUP DATABASE.
        ''' </summary>
        Public Sub ZalohaPohoda(cesta As String, databaze As String, server As String, jmenoAdmin As String, hesloAdmin As String, notMicrosoftPass As Boolean, skrytSQL As Boolean)
            BGW.RunWorkerAsync({cesta, databaze, server, jmenoAdmin, hesloAdmin, notMicrosoftPass, skrytSQL})
        End Sub

        Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
            Dim a() As Object = e.Argument
            Dim razitko As String = Now.ToString("yyyyMMdd_HHmmss")
            If a(6) Then
                Dim soubor As String = Path.Combine(a(0), "Data", a(1))
                If Not File.Exists(soubor) Then Throw New FileNotFoundException("Nenalezen soubor účetní jednotky " & soubor)
                Dim zalohy As String = Directory.CreateDirectory(Path.Combine(a(0), "Zalohy")).FullName
                ' File.Copy without overwrite throws when the target exists, so two backups
                ' started in the same second make the second fail.
                File.Copy(soubor, Path.Combine(zalohy, Path.GetFileNameWithoutExtension(soubor) & "_" & razitko & Path.GetExtension(soubor)))
            Else
                ' Connects to master, not to the backed-up database. Windows authentication is
                ' used unless the SQL login flag is set.
                Dim pripojeni As New SqlConnectionStringBuilder With {.DataSource = a(2), .InitialCatalog = "master", .IntegratedSecurity = Not a(5)}
                If a(5) Then
                    pripojeni.UserID = a(3)
                    pripojeni.Password = a(4)
                End If
                ' CommandTimeout 0 means no limit. A relative .bak name is resolved by SQL Server
                ' in its default backup directory on the server machine.
                Using spojeni As New SqlConnection(pripojeni.ConnectionString), prikaz As New SqlCommand("BACKUP DATABASE @databaze TO DISK = @soubor", spojeni) With {.CommandTimeout = 0}
                    prikaz.Parameters.AddWithValue("@databaze", a(1))
                    prikaz.Parameters.AddWithValue("@soubor", a(1) & "_" & razitko & ".bak")
                    spojeni.Open()
                    prikaz.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
            ' The message box is modal and shown before DejVysl, so listeners run only after the
            ' user closes it.
            If e.Error IsNot Nothing Then MessageBox.Show("Záloha neproběhla: " & e.Error.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RaiseEvent DejVysl(e.Error Is Nothing)
        End Sub
    End Class
End Namespace
