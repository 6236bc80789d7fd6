Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.PJK
    Public Class Cisla
        ''' <summary>
        ''' Z textu ponechá číslice, "-", "," a "."; čárka je desetinná. "1 234,50 Kč" dává 1234.5.
        ''' </summary>
        Private Function Prevod(text As Object, ByRef cislo As Double) As Boolean
            Dim ocisteno As String = Regex.Replace(Convert.ToString(text), "[^0-9,.-]", "").Replace(",", ".")
            Return Double.TryParse(ocisteno, NumberStyles.Float, CultureInfo.InvariantCulture, cislo)
        End Function

        ''' <summary>
        ''' Cena z buňky jako text čísla v aktuální kultuře (pro CDbl); Nothing, když číslo není.
        ''' </summary>
        Public Function DejCisloVypocet(text As Object) As String
            Dim cislo As Double
            If Prevod(text, cislo) Then Return cislo.ToString()
            Return Nothing
        End Function

        ''' <summary>
        ''' Číslo tak, jak ho bere XML Pohody: desetinná tečka, bez mezer.
        ''' </summary>
        Public Function DejCisloPohoda(hodnota As Object) As String
            Dim cislo As Double
            Prevod(hodnota, cislo)
            Return cislo.ToString(CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
