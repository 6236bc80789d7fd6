Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Jedna skladová karta Pohody. Sazby DPH jsou "none", "low", "third" nebo "high".
    ''' </summary>
    Public Class DataZasoby
        Public Property Id As String
        Public Property Kod As String
        Public Property Ean As String
        Public Property Name As String
        Public Property ObjNazev As String
        Public Property Note As String
        Public Property Sklad As String
        Public Property DPHNakup As String
        Public Property DPHProdej As String
        Public Property CenaZaMjNakup As String
        Public Property CenaZaMjProdej As String
    End Class
End Namespace
