Namespace Global.PJK
    ''' <summary>
    ''' Soubory nastavení mají jednu hodnotu na řádek, index hodnoty je číslo řádku. nastav.txt:
    ''' 0 cesta k Pohodě, 1 SQL server, 2 databáze, 3 jméno správce SQL, 4 uživatel Pohody,
    ''' 5 přihlášení SQL jménem a heslem, 6 bez zálohy. nastav.ini (licence zákazníka): 0 IČ,
    ''' 1 heslo správce SQL, 2 heslo uživatele Pohody, 3 úprava šablon, 4 datum platnosti,
    ''' 5 neomezená platnost, 6 skrýt SQL, 10 více firem.
    ''' </summary>
    Public Class ZpracNast
        Public Const SouborIni As String = "nastav.ini"

        ''' <summary>
        ''' Chybějící soubor dává prázdné pole, takže platí výchozí hodnoty.
        ''' </summary>
        Public Function LoadNast(soubor As String) As String()
            If Not IO.File.Exists(soubor) Then Return New String() {}
            Return IO.File.ReadAllLines(soubor)
        End Function

        ''' <summary>
        ''' Hodnoty nastav.ini; volající předávají False a chybějící soubor hlášen není.
        ''' </summary>
        Public Function LoadIni(hlasitChybu As Boolean) As String()
            Return LoadNast(SouborIni)
        End Function
    End Class
End Namespace
