Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Okno s průběhem dlouhé práce.
    ''' </summary>
    Public Class Progress
        Inherits Form

        ''' <summary>
        ''' A small centered tool window with a message and a progress bar. ShowIn sets the bar
        ''' style, title and text and shows the window modelessly, so the caller keeps running and
        ''' must close it itself.
        ''' </summary>
        Public LProgress As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly PBProgress As New ProgressBar With {.Dock = DockStyle.Bottom}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(380, 80)
            ShowInTaskbar = False
            Controls.Add(LProgress)
            Controls.Add(PBProgress)
        End Sub

        Public Sub ShowIn(styl As ProgressBarStyle, titulek As String, text As String, Optional x As String = "", Optional y As String = "")
            PBProgress.Style = styl
            Me.Text = titulek
            LProgress.Text = text
            ' A position is applied only when both coordinates are non-empty; for example, x "100"
            ' with y "" keeps centering. CInt throws on non-numeric text.
            If x <> "" And y <> "" Then
                StartPosition = FormStartPosition.Manual
                Location = New Point(CInt(x), CInt(y))
            End If
            Show()
            Refresh()
        End Sub
    End Class
End Namespace
