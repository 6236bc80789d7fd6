Namespace Global.PJK
    ''' <summary>
    ''' Šablony jsou v data\sablony.txt, jedna na řádek tak, jak ji skládá
    ''' ObsluhaSablona.DejRetezSablona: pole 0 typ, pole 1 název.
    ''' </summary>
    Public Class SablNast
        ''' <summary>
        ''' The path is relative, so it resolves against the process's current working directory at
        ''' the time of each call; only SaveSablona creates the "data" folder before writing.
        ''' </summary>
        Private ReadOnly soubor As String = IO.Path.Combine("data", "sablony.txt")
        Private ReadOnly fWork As New FileWork

        ''' <summary>
        ''' A missing file reads as an empty list, so listing, loading and deleting work on no
        ''' templates instead of failing.
        ''' </summary>
        Private Function NactiRadky() As List(Of String)
            If Not IO.File.Exists(soubor) Then Return New List(Of String)
            Return IO.File.ReadAllLines(soubor).ToList
        End Function

        ''' <summary>
        ''' A line matches only when field 0 equals the type exactly and field 1, decoded by
        ''' CtiPole, equals the plain name; lines with fewer than two fields never match.
        ''' </summary>
        Private Function JeSablona(radek As String, typ As String, nazev As String) As Boolean
            Dim pole() As String = radek.Split(";"c)
            Return pole.Length > 1 AndAlso pole(0) = typ AndAlso fWork.CtiPole(pole(1)) = nazev
        End Function

        Public Function DejSeznamSablon(typ As String) As String()
            ' Decoded names of all lines of the given type in file order; a name stored twice is
            ' listed twice.
            Return (From radek In NactiRadky() Let pole = radek.Split(";"c) Where pole.Length > 1 AndAlso pole(0) = typ Select fWork.CtiPole(pole(1))).ToArray
        End Function

        Public Function LoadSablona(typ As String, nazev As String) As String
            ' The whole stored line of the first matching template, or "" when none matches.
            Return If(NactiRadky().Find(Function(r) JeSablona(r, typ, nazev)), "")
        End Function

        ''' <summary>
        ''' Přidá šablonu, nebo nahradí tu se stejným názvem; typ a název v řádku se přepíší.
        ''' </summary>
        Public Sub SaveSablona(typ As String, nazev As String, popis As String, radek As String)
            ' Example: typ "T", nazev "A;B" and radek "x;y;1;2" give "T;A%3BB;1;2"; a one-field
            ' line is first grown to two fields so indexes 0 and 1 exist.
            Dim pole() As String = radek.Split(";"c)
            If pole.Length < 2 Then ReDim Preserve pole(1)
            pole(0) = typ
            pole(1) = fWork.ZapisPole(nazev)
            Dim radky As List(Of String) = NactiRadky()
            ' Lookup uses the plain name, which JeSablona compares after decoding; only the first
            ' matching line is replaced.
            Dim idx As Integer = radky.FindIndex(Function(r) JeSablona(r, typ, nazev))
            If idx < 0 Then radky.Add(String.Join(";", pole)) Else radky(idx) = String.Join(";", pole)
            IO.Directory.CreateDirectory("data")
            IO.File.WriteAllLines(soubor, radky)
        End Sub

        ''' <summary>
        ''' Removes every matching line, not just the first, and rewrites the file even when nothing
        ''' matched.
        ''' </summary>
        Public Sub DelSabl(typ As String, nazev As String)
            Dim radky As List(Of String) = NactiRadky()
            radky.RemoveAll(Function(r) JeSablona(r, typ, nazev))
            IO.File.WriteAllLines(soubor, radky)
        End Sub

        ''' <summary>
        ''' Číslo pro NumericUpDown; prázdný nebo nečíselný text dává 0.
        ''' </summary>
        Public Function DejNum(text As String) As Decimal
            Dim cislo As Decimal
            ' TryParse uses the current culture; on failure cislo is left at 0.
            Decimal.TryParse(text, cislo)
            Return cislo
        End Function
    End Class
End Namespace
