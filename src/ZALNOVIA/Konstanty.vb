Namespace Global.ZALNOVIA
    Public Class Konstanty
        ''' <summary>
        ''' Přihlášení do Pohody pro kroky, které ji volají později.
        ''' </summary>
        Public Class RowPohoda
            ''' <summary>
            ''' ReadOnly fields are set only in the constructor, so an instance handed to a worker,
            ''' as in DejZasObr.DeleteObr, keeps its values.
            ''' </summary>
            Public ReadOnly Cesta, Ic, Databaze, Uzivatel, Heslo As String
            Public ReadOnly BezZalohy, Automat As Boolean

            ''' <summary>
            ''' Arguments are taken in field order; callers must keep it.
            ''' </summary>
            Public Sub New(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, bezZalohy As Boolean, automat As Boolean)
                Me.Cesta = cesta
                Me.Ic = ic
                Me.Databaze = databaze
                Me.Uzivatel = uzivatel
                Me.Heslo = heslo
                Me.BezZalohy = bezZalohy
                Me.Automat = automat
            End Sub
        End Class
    End Class
End Namespace
