Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Číselník firem v data\firmy.txt (číslo;název;IČ;databáze). OK uloží, zavření hlásí
    ''' CloseForm.
    ''' </summary>
    Public Class CisFirmy
        Inherits Form

        Public Event CloseForm()
        Public ReadOnly GVFirmy As New DataGridView With {.Dock = DockStyle.Fill}
        Private ReadOnly BOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        Private ReadOnly BStorno As New Button With {.Text = "Storno", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Firmy"
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(560, 320)
            For Each sloupec In {"Číslo", "Název", "IČ", "Databáze"}
                GVFirmy.Columns.Add(sloupec, sloupec)
            Next
            Dim PTlacitka As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
            PTlacitka.Controls.AddRange({BOk, BStorno})
            Controls.Add(GVFirmy)
            Controls.Add(PTlacitka)
            AcceptButton = BOk
            CancelButton = BStorno
            AddHandler BOk.Click, AddressOf BOk_Click
        End Sub

        Public Sub ShowIn()
            GVFirmy.Rows.Clear()
            If IO.File.Exists(CisFirmyFunkce.Soubor) Then
                For Each radek As String In IO.File.ReadAllLines(CisFirmyFunkce.Soubor)
                    GVFirmy.Rows.Add(radek.Split(";"c))
                Next
            End If
            ShowDialog()
        End Sub

        Private Sub BOk_Click(sender As Object, e As EventArgs)
            GVFirmy.EndEdit()
            IO.Directory.CreateDirectory("data")
            IO.File.WriteAllLines(CisFirmyFunkce.Soubor, From r As DataGridViewRow In GVFirmy.Rows Where Not r.IsNewRow
                                                         Select String.Join(";", From c As DataGridViewCell In r.Cells Select Convert.ToString(c.Value)))
            Close()
        End Sub

        Private Sub CisFirmy_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            RaiseEvent CloseForm()
        End Sub
    End Class
End Namespace
