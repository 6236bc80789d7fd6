Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports <xmlns:typ="http://www.stormware.cz/schema/version_2/type.xsd">
Imports <xmlns:stk="http://www.stormware.cz/schema/version_2/stock.xsd">
Imports <xmlns:ftr="http://www.stormware.cz/schema/version_2/filter.xsd">

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Obrázky karet: stažení nebo kopie do adresáře obrázků Pohody a odebrání obrázků, které by
    ''' import přidal na kartu podruhé. Konce hlásí EndDownloadObr a EndDeleteObr.
    ''' </summary>
    Public Class DejZasObr
        ''' <summary>
        ''' Both events pass back the caller's param on success and Nothing with ok False on
        ''' failure.
        ''' </summary>
        Public Event EndDownloadObr(param As Object, ok As Boolean)
        Public Event EndDeleteObr(param As Object, ok As Boolean)
        ''' <summary>
        ''' Separate workers let a download and a deletion run at once, but each only once at a
        ''' time.
        ''' </summary>
        Private WithEvents BGWStazeni As New BackgroundWorker
        Private WithEvents BGWMazani As New BackgroundWorker

        ''' <summary>
        ''' Klíč karty (kód, název, EAN, objednací název) a obrázek jednoho řádku souboru.
        ''' </summary>
        Public Class RowObrZas
            ''' <summary>
            ''' An empty key field means "not compared" when BGWMazani_DoWork matches rows to cards.
            ''' </summary>
            Public Kod, Nazev, Ean, ObjNazev, Obr As String
        End Class

        ''' <summary>
        ''' Název souboru obrázku bez adresáře a bez části za posledním "?".
        ''' </summary>
        Private Shared Function DejNazevObr(cesta As String) As String
            ' Example: "C:\obr\a.jpg" gives "a.jpg"; when the name contains "?", everything from
            ' the last "?" on is dropped.
            Dim nazev As String = Path.GetFileName(cesta)
            Return If(nazev.Contains("?"), nazev.Substring(0, nazev.LastIndexOf("?")), nazev)
        End Function

        ''' <summary>
        ''' Sloupce jsou od 1, 0 znamená nepoužitý sloupec.
        ''' </summary>
        Public Function GetPoleObr(table As DataTable, kod As Integer, naz As Integer, ean As Integer, objNaz As Integer, obr As Integer) As List(Of RowObrZas)
            ' Column n reads DataRow index n - 1, e.g. kod 3 reads the third column; 0 gives "",
            ' so that key is ignored when matching.
            Dim hodnota = Function(radek As DataRow, sloupec As Integer) If(sloupec > 0, Convert.ToString(radek(sloupec - 1)), "")
            Return (From radek As DataRow In table.Rows
                    Select New RowObrZas With {.Kod = hodnota(radek, kod), .Nazev = hodnota(radek, naz), .Ean = hodnota(radek, ean),
                                               .ObjNazev = hodnota(radek, objNaz), .Obr = DejNazevObr(hodnota(radek, obr))}).ToList
        End Function

        ''' <summary>
        ''' Stáhne (http, https) nebo zkopíruje obrázek každého řádku mimo ořezané do adresáře.
        ''' </summary>
        Public Sub DownloadObr(param As Object, p2d As Object, cutRow As Integer, sloupec As Integer, slozka As String)
            ' p2d is indexed (column, row) as LoadFile produces it; sloupec is its column index
            ' and cutRow rows at the end are skipped.
            BGWStazeni.RunWorkerAsync({param, p2d, cutRow, sloupec, slozka})
        End Sub

        Private Sub BGWStazeni_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWStazeni.DoWork
            Dim a() As Object = e.Argument
            Dim p2d As String(,) = a(1)
            Using klient As New WebClient
                ' Example: 10 rows (GetLength(1) = 10) with cutRow 2 give r from 0 to 7.
                For r = 0 To p2d.GetLength(1) - 1 - a(2)
                    Dim zdroj As String = p2d(a(3), r)
                    If zdroj = "" Then Continue For
                    ' The target keeps only the file name, so sources with the same name end as
                    ' one file; both DownloadFile and Copy with True overwrite it.
                    Dim cil As String = Path.Combine(a(4), DejNazevObr(zdroj))
                    ' Only an http or https prefix, in any letter case, means download; anything
                    ' else is treated as a file path.
                    If zdroj.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Or zdroj.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                        klient.DownloadFile(zdroj, cil)
                    ElseIf Not String.Equals(Path.GetFullPath(zdroj), Path.GetFullPath(cil), StringComparison.OrdinalIgnoreCase) Then
                        ' Obrázek, který už v adresáři leží, se nekopíruje sám na sebe.
                        File.Copy(zdroj, cil, True)
                    End If
                Next
            End Using
            ' param is handed back through the event so the caller knows which job ended.
            e.Result = a(0)
        End Sub

        ''' <summary>
        ''' Odebere z karet skladu obrázky se stejným názvem, jaký jim import přidá; ořezané řádky
        ''' (param(20)) se vynechají.
        ''' </summary>
        Public Sub DeleteObr(seznam As List(Of RowObrZas), bDejZas As Boolean, param As Object, rowPohoda As Konstanty.RowPohoda, sklad As String)
            ' The last param(20) rows are dropped, e.g. 12 rows with param(20) 2 keep the first
            ' 10; a count of param(20) or more keeps none.
            BGWMazani.RunWorkerAsync({seznam.Take(seznam.Count - CInt(param(20))).ToList, param, rowPohoda, sklad})
        End Sub

        Private Sub BGWMazani_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWMazani.DoWork
            Dim a() As Object = e.Argument
            Dim pohoda As Konstanty.RowPohoda = a(2)
            Dim chyba As String = ""
            ' An empty storage a(3) loads the cards of all storages.
            Dim karty = DejZas.NactiKarty(pohoda.Cesta, pohoda.Ic, pohoda.Databaze, pohoda.Uzivatel, pohoda.Heslo, a(3), chyba).ToList
            If chyba = "" Then
                ' An empty key matches any card; otherwise the card's child element with that name
                ' must equal it, so a card lacking the element matches only an empty key.
                Dim shoda = Function(klic As String, karta As XElement, pole As String) klic = "" OrElse karta.Element(GetXmlNamespace(stk) + pole)?.Value = klic
                ' Each row with a picture is paired with each card whose keys and picture path
                ' match, giving one update per pair addressed by the card's code; a row with all
                ' keys empty matches every card carrying that picture.
                Dim mazani = From radek In CType(a(0), List(Of RowObrZas)) Where radek.Obr <> ""
                             From karta In karty
                             Where shoda(radek.Kod, karta, "code") AndAlso shoda(radek.Ean, karta, "EAN") AndAlso shoda(radek.Nazev, karta, "name") AndAlso shoda(radek.ObjNazev, karta, "orderName") AndAlso
                                 karta.<stk:pictures>.<stk:picture>.Any(Function(o) o.<stk:filepath>.Value = radek.Obr)
                             Select <stk:stock version="2.0">
                                        <stk:actionType><stk:update><ftr:filter><ftr:code><%= karta.<stk:code>.Value %></ftr:code></ftr:filter></stk:update></stk:actionType>
                                        <stk:stockHeader><stk:pictures><stk:picture delete="true"><stk:filepath><%= radek.Obr %></stk:filepath></stk:picture></stk:pictures></stk:stockHeader>
                                    </stk:stock>
                If mazani.Any Then chyba = New KontrolaXml().PosliData("mazaniobr", pohoda.Ic, pohoda.Databaze, pohoda.Cesta, pohoda.Uzivatel, pohoda.Heslo, mazani.ToList, Nothing)
            End If
            ' Throwing sends the failure to RunWorkerCompleted as e.Error, so a read error and a
            ' send error are reported the same way.
            If chyba <> "" Then Throw New Exception(chyba)
            e.Result = a(1)
        End Sub

        ''' <summary>
        ''' One handler serves both workers; sender tells which job ended.
        ''' </summary>
        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWStazeni.RunWorkerCompleted, BGWMazani.RunWorkerCompleted
            ' The message box is shown before the event is raised, so callers see the error first.
            If e.Error IsNot Nothing Then MessageBox.Show(If(sender Is BGWStazeni, "Stažení obrázků", "Mazání obrázků") & " neproběhlo: " & e.Error.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If sender Is BGWStazeni Then
                RaiseEvent EndDownloadObr(If(e.Error Is Nothing, e.Result, Nothing), e.Error Is Nothing)
            Else
                RaiseEvent EndDeleteObr(If(e.Error Is Nothing, e.Result, Nothing), e.Error Is Nothing)
            End If
        End Sub
    End Class
End Namespace
