Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Malé okno se zprávou a počítadlem zpracovaných řádků.
    ''' </summary>
    Public Class MessagePJ
        Inherits Form

        ''' <summary>
        ''' A small centered tool window with a message label filling the form and a count label
        ''' docked at the bottom. MessagePJ sets the message and title, and Pocet sets the count.
        ''' Each repaints at once, so the text shows even while the caller's thread is still busy.
        ''' </summary>
        Private ReadOnly LZprava As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly LPocet As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(380, 80)
            ShowInTaskbar = False
            Controls.Add(LZprava)
            Controls.Add(LPocet)
        End Sub

        Public Sub MessagePJ(text As String, titulek As String)
            LZprava.Text = text
            Me.Text = titulek
            Refresh()
        End Sub

        Public Sub Pocet(text As String)
            LPocet.Text = text
            ' Refresh repaints only the count label, not the whole form.
            LPocet.Refresh()
        End Sub
    End Class
End Namespace
