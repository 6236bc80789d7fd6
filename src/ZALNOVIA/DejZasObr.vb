Namespace Global.ZALNOVIA
    Public Class DejZasObr
        Public Event EndDownloadObr(param As Object, ok As Boolean)
        Public Event EndDeleteObr(param As Object, ok As Boolean)

        Public Class RowObrZas
        End Class

        Public Function GetPoleObr(table As DataTable, kod As Integer, naz As Integer, ean As Integer, objNaz As Integer, obr As Integer) As List(Of RowObrZas)
            Throw New NotImplementedException()
        End Function

        Public Sub DownloadObr(param As Object, p2d As Object, cutRow As Integer, sloupec As Integer, slozka As String)
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteObr(seznam As List(Of RowObrZas), bDejZas As Boolean, param As Object, rowPohoda As Konstanty.RowPohoda, sklad As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
