Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Výběr ze seznamu skladů (pole sloupec, řádek). OK hlásí CloseFormOk se sloupcem 1
    ''' vybraného řádku, zavření vždy CloseForm.
    ''' </summary>
    Public Class ViewSklady
        Inherits DialogPJ

        ''' <summary>
        ''' A read-only grid dialog shows a two-dimensional array, one grid column per
        ''' first-dimension index. On OK or a double click, it returns the value in column 1 of the
        ''' current row through CloseFormOk. ViewAdresa reuses it and changes only the title.
        ''' </summary>
        Public Event CloseFormOk(text As String)
        Protected ReadOnly GVSeznam As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False}

        Public Sub New()
            Text = "Sklady"
            ClientSize = New Size(500, 350)
            Controls.Add(GVSeznam)
            GVSeznam.BringToFront()
            ' A double click anywhere in the grid confirms in the same way as OK.
            AddHandler GVSeznam.CellDoubleClick, Sub() Potvrd()
        End Sub

        Public Sub ShowIn(p2d As Object)
            GVSeznam.Rows.Clear()
            GVSeznam.Columns.Clear()
            ' p2d is late bound, so it must be a two-dimensional array. For example, the stores
            ' from NactiAdrSkl give 3 columns, and column 1 holds the short code.
            For c = 0 To p2d.GetLength(0) - 1
                GVSeznam.Columns.Add("C" & c, "")
            Next
            For r = 0 To p2d.GetLength(1) - 1
                GVSeznam.Rows.Add()
                For c = 0 To p2d.GetLength(0) - 1
                    GVSeznam(c, r).Value = p2d(c, r)
                Next
            Next
            ShowDialog()
        End Sub

        Private Sub Potvrd() Handles BOk.Click
            ' With no rows, CurrentRow is Nothing, so the form closes without raising CloseFormOk.
            If GVSeznam.CurrentRow IsNot Nothing Then RaiseEvent CloseFormOk(GVSeznam.CurrentRow.Cells(1).Value)
            Close()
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
