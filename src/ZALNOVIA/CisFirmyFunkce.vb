Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Firmy jsou v data\firmy.txt, jedna na řádek: číslo;název;IČ;databáze.
    ''' </summary>
    Public Class CisFirmyFunkce
        Public Shared ReadOnly Soubor As String = IO.Path.Combine("data", "firmy.txt")

        ''' <summary>
        ''' "IČ;databáze" firmy daného názvu, nebo "".
        ''' </summary>
        Public Function dejFirmu(nazev As String) As String
            If nazev = "" OrElse Not IO.File.Exists(Soubor) Then Return ""
            For Each radek As String In IO.File.ReadAllLines(Soubor)
                Dim pole() As String = (radek & ";;;").Split(";"c)
                If pole(1) = nazev Then Return pole(2) & ";" & pole(3)
            Next
            Return ""
        End Function

        Public Function dejIcFirmy(nazev As String) As String
            Return dejFirmu(nazev).Split(";"c)(0)
        End Function
    End Class
End Namespace
