Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Základ dialogů: tlačítka OK a Storno dole; zavření vždy hlásí CloseForm.
    ''' </summary>
    Public Class DialogPJ
        Inherits Form

        Public Event CloseForm()
        ''' <summary>
        ''' WithEvents lets subclasses handle BOk.Click, as CisFirmy does; OK sets no DialogResult,
        ''' so closing is up to that handler.
        ''' </summary>
        Protected WithEvents BOk As New Button With {.Text = "OK", .Dock = DockStyle.Right}
        ''' <summary>
        ''' DialogResult Cancel closes a modal dialog on Storno without any handler.
        ''' </summary>
        Protected ReadOnly BStorno As New Button With {.Text = "Storno", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            StartPosition = FormStartPosition.CenterScreen
            Dim PTlacitka As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
            PTlacitka.Controls.AddRange({BOk, BStorno})
            Controls.Add(PTlacitka)
            AcceptButton = BOk
            CancelButton = BStorno
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            ' Raised after the base handling for any way of closing: OK, Storno or the window's
            ' close button.
            RaiseEvent CloseForm()
        End Sub
    End Class
End Namespace
