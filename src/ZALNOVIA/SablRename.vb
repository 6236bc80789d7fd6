Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Přejmenování ("renam") nebo kopie ("kopie") šablony pod novým názvem. OK hlásí
    ''' CloseFormOk s novým názvem, zavření vždy CloseForm.
    ''' </summary>
    Public Class SablRename
        Inherits Form

        Public Event CloseFormOk(novyNazev As String)
        Public Event CloseForm()
        Public ReadOnly TBNazev As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly BOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        Private ReadOnly BStorno As New Button With {.Text = "Storno", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
        Private ReadOnly sablNast As New PJK.SablNast
        Private akce, typ, nazev As String

        Public Sub New()
            StartPosition = FormStartPosition.CenterScreen
            FormBorderStyle = FormBorderStyle.FixedDialog
            ClientSize = New Size(320, 56)
            Dim PTlacitka As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
            PTlacitka.Controls.AddRange({BOk, BStorno})
            Controls.Add(TBNazev)
            Controls.Add(PTlacitka)
            AcceptButton = BOk
            CancelButton = BStorno
            AddHandler BOk.Click, AddressOf BOk_Click
        End Sub

        Public Sub ShowIn(akce As String, typ As String, nazev As String)
            Me.akce = akce
            Me.typ = typ
            Me.nazev = nazev
            Text = If(akce = "renam", "Přejmenovat šablonu ", "Kopie šablony ") & nazev
            TBNazev.Text = nazev
            ShowDialog()
        End Sub

        Private Sub BOk_Click(sender As Object, e As EventArgs)
            Dim novy As String = TBNazev.Text.Trim
            If novy = "" Then
                MessageBox.Show("Není zadán nový název šablony.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf sablNast.DejSeznamSablon(typ).Contains(novy) Then
                MessageBox.Show("Šablona " & novy & " již existuje.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                sablNast.SaveSablona(typ, novy, "", sablNast.LoadSablona(typ, nazev))
                If akce = "renam" Then sablNast.DelSabl(typ, nazev)
                RaiseEvent CloseFormOk(novy)
                Close()
            End If
        End Sub

        Private Sub SablRename_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            RaiseEvent CloseForm()
        End Sub
    End Class
End Namespace
