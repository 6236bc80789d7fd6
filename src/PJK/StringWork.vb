Namespace Global.PJK
    Public Class StringWork
        ''' <summary>
        ''' Část textu, zkrácená na konci textu; Nothing dává "".
        ''' </summary>
        Public Function GetSubstring(text As String, start As Integer, delka As Integer) As String
            If IsNothing(text) OrElse start >= text.Length Then Return ""
            Return text.Substring(start, Math.Min(delka, text.Length - start))
        End Function
    End Class
End Namespace
