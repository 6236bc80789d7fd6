Namespace Global.PJK
    Public Class FileWork
        ''' <summary>
        ''' Hodnota pole na daném indexu; výchozí hodnota, když pole tak dlouhé není nebo je hodnota
        ''' prázdná.
        ''' </summary>
        Public Function Get_value(pole As Object, index As Integer, Optional vychozi As Object = "") As Object
            If IsNothing(pole) OrElse index >= pole.Length Then Return vychozi
            If IsNothing(pole(index)) OrElse pole(index).ToString = "" Then Return vychozi
            Return pole(index)
        End Function

        ''' <summary>
        ''' Text jako pole řádku děleného ";": "%" se zapíše jako "%25" a ";" jako "%3B", takže text
        ''' řádek nerozdělí.
        ''' </summary>
        Public Function ZapisPole(text As String) As String
            Return text.Replace("%", "%25").Replace(";", "%3B")
        End Function

        ''' <summary>
        ''' Text pole zapsaného ZapisPole.
        ''' </summary>
        Public Function CtiPole(pole As String) As String
            Return pole.Replace("%3B", ";").Replace("%25", "%")
        End Function

        ''' <summary>
        ''' Připíše do logu řádek s datem a časem.
        ''' </summary>
        Public Sub WriteToLog(cesta As String, text As String)
            IO.File.AppendAllText(cesta, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & vbCrLf)
        End Sub
    End Class
End Namespace
