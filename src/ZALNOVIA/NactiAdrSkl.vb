Imports AktualizaceSkladovychKaret
Imports System.ComponentModel
Imports System.IO
Imports <xmlns:typ="http://www.stormware.cz/schema/version_2/type.xsd">
Imports <xmlns:adb="http://www.stormware.cz/schema/version_2/addressbook.xsd">
Imports <xmlns:lAdb="http://www.stormware.cz/schema/version_2/list_addBook.xsd">
Imports <xmlns:sto="http://www.stormware.cz/schema/version_2/store.xsd">
Imports <xmlns:lst="http://www.stormware.cz/schema/version_2/list.xsd">

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Adresy a sklady z Pohody, uložené v data\adresy[_IČ].txt a data\sklady[_IČ].txt (IČ jen
    ''' u více firem), řádek na položku, sloupce oddělené ";". Adresa: 0 id, 1 firma, 2 jméno,
    ''' 3 ulice, 4 obec, 5 PSČ. Sklad: 0 id, 1 zkratka, 2 název.
    ''' </summary>
    Public Class NactiAdrSkl
        ''' <summary>
        ''' Fetches the address book and the store list over XML on a background worker. It caches
        ''' them as semicolon-separated text files under data and reads those files back into
        ''' column-by-row string arrays. NactiAdrSkl starts the worker. DoWork sends the requests
        ''' through KontrolaXml.PosliData and rewrites the files only when it gets no error back.
        ''' RunWorkerCompleted then raises DejData with whatever the files hold at that moment, so a
        ''' failed fetch still delivers the previously saved lists together with the error text.
        ''' Calling NactiAdrSkl again while the worker is busy makes RunWorkerAsync throw.
        ''' </summary>
        Public Event DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String)
        Private WithEvents BGW As New BackgroundWorker

        Private Function Soubor(druh As String, ic As String) As String
            ' The path is relative to the current directory: an empty IČ gives data\adresy.txt,
            ' and IČ 12345 gives data\adresy_12345.txt.
            Return Path.Combine("data", druh & If(ic = "", "", "_" & ic) & ".txt")
        End Function

        Private Function Nacti(druh As String, ic As String, sloupcu As Integer) As String(,)
            ' Seznamy více firem načtené bez IČ firmy jsou uložené pod IČ z nastav.ini.
            If ic = "" AndAlso Hlavni.MultiLicence Then ic = Hlavni.IcZak
            ' A missing file yields no lines, so the result is a sloupcu by 0 array rather than
            ' Nothing.
            Dim radky() As String = If(File.Exists(Soubor(druh, ic)), File.ReadAllLines(Soubor(druh, ic)), {})
            Dim p2d(sloupcu - 1, radky.Length - 1) As String
            For r = 0 To radky.Length - 1
                Dim pole() As String = radky(r).Split(";"c)
                ' Fields beyond sloupcu are dropped, and short lines leave the remaining cells
                ' Nothing. For example, a store line "1;ZBOZI" fills columns 0 and 1 and leaves
                ' column 2 Nothing.
                For c = 0 To Math.Min(sloupcu, pole.Length) - 1
                    p2d(c, r) = pole(c)
                Next
            Next
            Return p2d
        End Function

        Public Function NactiAdresy(ic As String) As Object
            Return Nacti("adresy", ic, 6)
        End Function

        Public Function NactiSklady(ic As String) As Object
            Return Nacti("sklady", ic, 3)
        End Function

        Public Sub NactiAdrSkl(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, adresy As Boolean, sklady As Boolean, cleneni As Boolean, multi As Boolean)
            ' DoWork reads this array by index. Index 7 is the IČ for the cache file name: the
            ' given IČ only when multi is set, otherwise empty.
            BGW.RunWorkerAsync({cesta, ic, databaze, uzivatel, heslo, adresy, sklady, If(multi, ic, "")})
        End Sub

        Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
            Dim a() As Object = e.Argument
            Dim pozadavky As New List(Of XElement)
            ' Indexes 5 and 6 are the adresy and sklady flags, and only the requested lists are
            ' asked for.
            If a(5) Then pozadavky.Add(<lAdb:listAddressBookRequest version="2.0" addressBookVersion="2.0"><lAdb:requestAddressBook/></lAdb:listAddressBookRequest>)
            If a(6) Then pozadavky.Add(<lst:listStoreRequest version="2.0" storeVersion="2.0"><lst:requestStore/></lst:listStoreRequest>)
            Dim odpoved As XElement = Nothing
            Dim chyba As String = New KontrolaXml().PosliData("adrskl", a(1), a(2), a(0), a(3), a(4), pozadavky, odpoved)
            If chyba = "" Then
                Directory.CreateDirectory("data")
                ' The company column falls back to the name when the address has no company
                ' element, because Value over an empty sequence is Nothing and If then returns the
                ' name.
                If a(5) Then File.WriteAllLines(Soubor("adresy", a(7)), odpoved...<adb:addressbookHeader>.Select(
                    Function(h) String.Join(";", h.<adb:id>.Value, If(h...<typ:company>.Value, h...<typ:name>.Value), h...<typ:name>.Value, h...<typ:street>.Value, h...<typ:city>.Value, h...<typ:zip>.Value)))
                ' Store columns are id, then the name element as the short code, then the text
                ' element.
                If a(6) Then File.WriteAllLines(Soubor("sklady", a(7)), odpoved...<sto:storeHeader>.Select(
                    Function(h) String.Join(";", h.<sto:id>.Value, h.<sto:name>.Value, h.<sto:text>.Value)))
            End If
            ' The cache IČ is passed through so that the completed handler reads the same files
            ' that were just written.
            e.Result = {chyba, a(7)}
        End Sub

        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
            ' Reading e.Result while e.Error is set would rethrow, hence both checks. After an
            ' exception the IČ is empty, which Nacti may still replace with the configured IČ.
            Dim chyba As String = If(e.Error Is Nothing, e.Result(0), e.Error.Message)
            Dim ic As String = If(e.Error Is Nothing, e.Result(1), "")
            ' The third argument is an empty 2 by 0 array.
            RaiseEvent DejData(NactiAdresy(ic), NactiSklady(ic), New String(1, -1) {}, chyba)
        End Sub
    End Class
End Namespace
