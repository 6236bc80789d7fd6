Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Číselník firem v data\firmy.txt (číslo;název;IČ;databáze). OK uloží, zavření hlásí
    ''' CloseForm.
    ''' </summary>
    Public Class CisFirmy
        Inherits DialogPJ

        ''' <summary>
        ''' Columns are added in the same order as the fields of a line in the file, which both
        ''' ShowIn and BOk_Click rely on.
        ''' </summary>
        Public ReadOnly GVFirmy As New DataGridView With {.Dock = DockStyle.Fill}

        Public Sub New()
            Text = "Firmy"
            ClientSize = New Size(560, 320)
            For Each sloupec In {"Číslo", "Název", "IČ", "Databáze"}
                GVFirmy.Columns.Add(sloupec, sloupec)
            Next
            Controls.Add(GVFirmy)
            ' Brought to the front so the Fill-docked grid is laid out last and takes only the
            ' space left by the bottom button panel.
            GVFirmy.BringToFront()
        End Sub

        Public Sub ShowIn()
            ' Rows are reloaded on every show, so edits closed with Storno are discarded.
            GVFirmy.Rows.Clear()
            If IO.File.Exists(CisFirmyFunkce.Soubor) Then
                For Each radek As String In IO.File.ReadAllLines(CisFirmyFunkce.Soubor)
                    GVFirmy.Rows.Add(radek.Split(";"c))
                Next
            End If
            ShowDialog()
        End Sub

        Private Sub BOk_Click(sender As Object, e As EventArgs) Handles BOk.Click
            GVFirmy.EndEdit()
            IO.Directory.CreateDirectory("data")
            ' The placeholder new row is skipped; each row is saved as its cell values joined by
            ' ";", with empty cells written as "".
            IO.File.WriteAllLines(CisFirmyFunkce.Soubor, From r As DataGridViewRow In GVFirmy.Rows Where Not r.IsNewRow
                                                         Select String.Join(";", From c As DataGridViewCell In r.Cells Select Convert.ToString(c.Value)))
            ' Closing raises CloseForm through DialogPJ.OnFormClosed.
            Close()
        End Sub
    End Class
End Namespace
