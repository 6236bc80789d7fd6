' Zástupce (stand-in) účetního programu Pohoda, který tu není k dispozici: jen XML import
' spouštěný "Pohoda.exe /XML "uživatel" "heslo" "soubor.ini"". Účetní jednotka (database z ini) je
' jeden XML soubor v adresáři Data vedle programu. Odpovídá na seznam zásob, adres a skladů z toho
' souboru, aktualizuje a zakládá skladové karty a zapisuje odpověď se stavem každé položky.
Imports <xmlns:dat="http://www.stormware.cz/schema/version_2/data.xsd">
Imports <xmlns:rsp="http://www.stormware.cz/schema/version_2/response.xsd">
Imports <xmlns:typ="http://www.stormware.cz/schema/version_2/type.xsd">
Imports <xmlns:stk="http://www.stormware.cz/schema/version_2/stock.xsd">
Imports <xmlns:ftr="http://www.stormware.cz/schema/version_2/filter.xsd">
Imports <xmlns:lStk="http://www.stormware.cz/schema/version_2/list_stock.xsd">
Imports <xmlns:adb="http://www.stormware.cz/schema/version_2/addressbook.xsd">
Imports <xmlns:lAdb="http://www.stormware.cz/schema/version_2/list_addBook.xsd">
Imports <xmlns:sto="http://www.stormware.cz/schema/version_2/store.xsd">
Imports <xmlns:lst="http://www.stormware.cz/schema/version_2/list.xsd">

''' <summary>
''' Reads the ini file named by the fourth argument as key=value lines and loads input_xml. It
''' answers each dataPackItem from an XML unit file under Data beside the executable. List requests
''' copy headers, with stock filtered by store. A stock item without a filter is appended with the
''' next id, and one with a filter overwrites elements of the single matching card. The unit is
''' saved, response_xml is written, and Main returns 0 in every case.
''' </summary>
Module Program
    Function Main(args() As String) As Integer
        Dim ini As Dictionary(Of String, String) = File.ReadAllLines(args(3)).Where(Function(r) r.Contains("=")).ToDictionary(
            Function(r) r.Substring(0, r.IndexOf("=")), Function(r) r.Substring(r.IndexOf("=") + 1))
        Dim vstup As XElement = XElement.Load(ini("input_xml"))
        Dim soubor As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", ini("database"))
        Dim odpoved = <rsp:responsePack version="2.0" id=<%= vstup.@id %> state="ok" note=""/>
        If File.Exists(soubor) Then
            Dim jednotka As XElement = XElement.Load(soubor)
            For Each polozka In vstup.<dat:dataPackItem>
                Dim vysledek = <rsp:responsePackItem version="2.0" id=<%= polozka.@id %> state="ok" note=""/>
                Dim chyba As String = Zpracuj(polozka.Elements.First, jednotka, vysledek)
                If chyba <> "" Then
                    vysledek.@state = "error"
                    vysledek.@note = chyba
                End If
                odpoved.Add(vysledek)
            Next
            jednotka.Save(soubor)
        Else
            odpoved.@state = "error"
            odpoved.@note = "Účetní jednotka " & ini("database") & " neexistuje."
        End If
        odpoved.Save(ini("response_xml"))
        Return 0
    End Function

    ''' <summary>
    ''' Hodnota karty, se kterou se porovnává prvek filtru (store je sklad karty).
    ''' </summary>
    Private Function Hodnota(karta As XElement, filtr As XElement) As String
        If filtr.Name.LocalName = "store" Then Return karta.<stk:storage>.<typ:ids>.Value
        Return karta.Element(GetXmlNamespace(stk) + filtr.Name.LocalName)?.Value
    End Function

    Private Function Zpracuj(pozadavek As XElement, jednotka As XElement, vysledek As XElement) As String
        Select Case pozadavek.Name.LocalName
            Case "listStockRequest"
                Dim sklad As String = pozadavek...<ftr:store>.<typ:ids>.Value
                vysledek.Add(<lStk:listStock version="2.0">
                                 <%= From k In jednotka.<stk:stockHeader> Where sklad Is Nothing OrElse k.<stk:storage>.<typ:ids>.Value = sklad
                                     Select <lStk:stock version="2.0"><%= k %></lStk:stock> %>
                             </lStk:listStock>)
            Case "listAddressBookRequest"
                vysledek.Add(<lAdb:listAddressBook version="2.0">
                                 <%= From a In jednotka.<adb:addressbookHeader> Select <lAdb:addressbook version="2.0"><%= a %></lAdb:addressbook> %>
                             </lAdb:listAddressBook>)
            Case "listStoreRequest"
                vysledek.Add(<lst:listStore version="2.0">
                                 <%= From s In jednotka.<sto:storeHeader> Select <lst:store version="2.0"><%= s %></lst:store> %>
                             </lst:listStore>)
            Case "stock"
                Dim hlavicka As XElement = pozadavek.<stk:stockHeader>.First
                Dim filtr As XElement = pozadavek...<ftr:filter>.FirstOrDefault
                If filtr Is Nothing Then
                    If hlavicka.<stk:storage>.<typ:ids>.Value = "" Then Return "Není zadán sklad."
                    If hlavicka.<stk:typePrice>.<typ:ids>.Value = "" Then Return "Není zadána cenová skupina."
                    hlavicka.AddFirst(<stk:id><%= jednotka.<stk:stockHeader>.Select(Function(k) CInt(k.<stk:id>.Value)).DefaultIfEmpty.Max + 1 %></stk:id>)
                    jednotka.Add(hlavicka)
                    Return ""
                End If
                Dim karty = jednotka.<stk:stockHeader>.Where(Function(k) filtr.Elements.All(Function(f) Hodnota(k, f) = f.Value)).ToList
                If karty.Count = 0 Then Return "Skladová karta podle filtru nenalezena."
                If karty.Count > 1 Then Return "Filtru odpovídá více skladových karet."
                For Each pole In hlavicka.Elements
                    Dim stavajici As XElement = karty(0).Element(pole.Name)
                    If pole.Name = GetXmlNamespace(stk) + "pictures" AndAlso stavajici IsNot Nothing Then
                        For Each obrazek In pole.Elements
                            stavajici.Elements.Where(Function(o) o.<stk:filepath>.Value = obrazek.<stk:filepath>.Value AndAlso obrazek.@delete = "true").Remove()
                            If obrazek.@delete <> "true" Then stavajici.Add(obrazek)
                        Next
                    Else
                        stavajici?.Remove()
                        karty(0).Add(pole)
                    End If
                Next
            Case Else
                Return "Neznámý požadavek " & pozadavek.Name.LocalName
        End Select
        Return ""
    End Function
End Module
