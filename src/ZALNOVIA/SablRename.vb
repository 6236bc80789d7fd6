Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Přejmenování ("renam") nebo kopie ("kopie") šablony pod novým názvem. OK hlásí
    ''' CloseFormOk s novým názvem, zavření vždy CloseForm.
    ''' </summary>
    Public Class SablRename
        Inherits DialogPJ

        ''' <summary>
        ''' A dialog asks for a new template name and, on OK, saves the content of template nazev
        ''' under that name, deleting the old one when akce is "renam". ShowIn stores the action,
        ''' type and old name in fields that BOk_Click reads, so ShowIn must be called first.
        ''' </summary>
        Public Event CloseFormOk(novyNazev As String)
        Public ReadOnly TBNazev As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly sablNast As New PJK.SablNast
        Private akce, typ, nazev As String

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            ClientSize = New Size(320, 56)
            Controls.Add(TBNazev)
        End Sub

        Public Sub ShowIn(akce As String, typ As String, nazev As String)
            Me.akce = akce
            Me.typ = typ
            Me.nazev = nazev
            Text = If(akce = "renam", "Přejmenovat šablonu ", "Kopie šablony ") & nazev
            TBNazev.Text = nazev
            ShowDialog()
        End Sub

        Private Sub BOk_Click(sender As Object, e As EventArgs) Handles BOk.Click
            ' The name is trimmed. An empty name, or one already in the type's list, keeps the
            ' dialog open with an error, so renaming to the same name is rejected as existing.
            Dim novy As String = TBNazev.Text.Trim
            If novy = "" Then
                MessageBox.Show("Není zadán nový název šablony.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf sablNast.DejSeznamSablon(typ).Contains(novy) Then
                MessageBox.Show("Šablona " & novy & " již existuje.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Saving comes before deleting, so if the save throws, the old template stays. The
                ' third argument is passed empty.
                sablNast.SaveSablona(typ, novy, "", sablNast.LoadSablona(typ, nazev))
                If akce = "renam" Then sablNast.DelSabl(typ, nazev)
                RaiseEvent CloseFormOk(novy)
                Close()
            End If
        End Sub
    End Class
End Namespace
