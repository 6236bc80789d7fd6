Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Výběr ze seznamu skladů (pole sloupec, řádek). OK hlásí CloseFormOk se sloupcem 1
    ''' vybraného řádku, zavření vždy CloseForm.
    ''' </summary>
    Public Class ViewSklady
        Inherits Form

        Public Event CloseFormOk(text As String)
        Public Event CloseForm()
        Protected ReadOnly GVSeznam As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False}
        Protected ReadOnly BOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        Protected ReadOnly BStorno As New Button With {.Text = "Storno", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Sklady"
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(500, 350)
            Dim PTlacitka As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
            PTlacitka.Controls.AddRange({BOk, BStorno})
            Controls.Add(GVSeznam)
            Controls.Add(PTlacitka)
            AcceptButton = BOk
            CancelButton = BStorno
            AddHandler BOk.Click, Sub() Potvrd()
            AddHandler GVSeznam.CellDoubleClick, Sub() Potvrd()
        End Sub

        Public Sub ShowIn(p2d As Object)
            GVSeznam.Rows.Clear()
            GVSeznam.Columns.Clear()
            For c = 0 To p2d.GetLength(0) - 1
                GVSeznam.Columns.Add("C" & c, "")
            Next
            For r = 0 To p2d.GetLength(1) - 1
                GVSeznam.Rows.Add(Enumerable.Range(0, p2d.GetLength(0)).Select(Function(c) p2d(c, r)).ToArray)
            Next
            ShowDialog()
        End Sub

        Private Sub Potvrd()
            If GVSeznam.CurrentRow IsNot Nothing Then RaiseEvent CloseFormOk(GVSeznam.CurrentRow.Cells(1).Value)
            Close()
        End Sub

        Private Sub ViewSklady_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            RaiseEvent CloseForm()
        End Sub
    End Class

    ''' <summary>
    ''' Výběr ze seznamu adres, jako ViewSklady.
    ''' </summary>
    Public Class ViewAdresa
        Inherits ViewSklady

        Public Sub New()
            Text = "Adresy"
        End Sub
    End Class
End Namespace
