Partial Class Hlavni
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label42 As Label
    Friend WithEvents NUDNote As NumericUpDown
    Friend WithEvents NUDText As NumericUpDown
    Friend WithEvents Label41 As Label
    Friend WithEvents NUDShortName As NumericUpDown
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents NUDPodrobnyPopis As NumericUpDown
    Friend WithEvents Label45 As Label
    Friend WithEvents NUDSouvisOdkaz As NumericUpDown
    Friend WithEvents NUDVP3Col As NumericUpDown
    Friend WithEvents NUDVP2Col As NumericUpDown
    Friend WithEvents Label49 As Label
    Friend WithEvents NUDVP1Col As NumericUpDown
    Friend WithEvents TBVP3 As TextBox
    Friend WithEvents NUDVP3Length As NumericUpDown
    Friend WithEvents TBVP2 As TextBox
    Friend WithEvents NUDVP2Length As NumericUpDown
    Friend WithEvents TBVP1 As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents NUDVP1Length As NumericUpDown
    Friend WithEvents Label46 As Label
End Class
