Namespace Global.ZALNOVIA
    Public Class Help
        ''' <summary>
        ''' Vypíše volby příkazové řádky, které čte Hlavni_Load.
        ''' </summary>
        Public Sub VypisVolby()
            Console.WriteLine("Volby příkazové řádky:")
            Console.WriteLine("  /automat:<šablona>   načte soubor šablony, zazálohuje účetní jednotku, aktualizuje karty a skončí")
        End Sub
    End Class
End Namespace
