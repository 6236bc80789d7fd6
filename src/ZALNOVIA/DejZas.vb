Imports System.ComponentModel
Imports <xmlns:typ="http://www.stormware.cz/schema/version_2/type.xsd">
Imports <xmlns:stk="http://www.stormware.cz/schema/version_2/stock.xsd">
Imports <xmlns:ftr="http://www.stormware.cz/schema/version_2/filter.xsd">
Imports <xmlns:lStk="http://www.stormware.cz/schema/version_2/list_stock.xsd">

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Načte ze Pohody zásoby skladu; konec hlásí událost EndDejZas.
    ''' </summary>
    Public Class DejZas
        ''' <summary>
        ''' Always raised with a list (empty on failure) and the error text, "" on success.
        ''' </summary>
        Public Event EndDejZas(zasoby As List(Of DataZasoby), chyba As String)
        Private WithEvents BGW As New BackgroundWorker

        Public Sub DejZasoby(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, sklad As String)
            ' DoWork reads the arguments by position in this order.
            BGW.RunWorkerAsync({cesta, ic, databaze, uzivatel, heslo, sklad})
        End Sub

        ''' <summary>
        ''' Karty skladu (všech skladů, když je sklad prázdný) ze seznamu zásob Pohody.
        ''' </summary>
        Public Shared Function NactiKarty(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, sklad As String, ByRef chyba As String) As IEnumerable(Of XElement)
            ' An empty filter asks for the cards of all storages; a storage adds its ids to the
            ' filter.
            Dim filtr = <ftr:filter/>
            If sklad <> "" Then filtr.Add(<ftr:store><typ:ids><%= sklad %></typ:ids></ftr:store>)
            Dim pozadavek = <lStk:listStockRequest version="2.0" stockVersion="2.0">
                                <lStk:requestStock><%= filtr %></lStk:requestStock>
                            </lStk:listStockRequest>
            Dim odpoved As XElement = Nothing
            ' odpoved is set only when the accounting program returned a response that could be
            ' loaded.
            chyba = New KontrolaXml().PosliData("zasobyseznam", ic, databaze, cesta, uzivatel, heslo, {pozadavek}, odpoved)
            ' An error gives an empty list, not Nothing, so callers can enumerate without a check.
            If chyba <> "" Then Return New List(Of XElement)
            ' Descendant search, so stockHeader elements are found at any depth of the response.
            Return odpoved...<stk:stockHeader>
        End Function

        Public Shared Function NactiZasoby(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, sklad As String, ByRef chyba As String) As List(Of DataZasoby)
            ' Each header becomes one DataZasoby; a missing child element leaves its property
            ' Nothing. Shared, so ZalozKarty and DejZasObr call it directly inside their own
            ' workers.
            Return NactiKarty(cesta, ic, databaze, uzivatel, heslo, sklad, chyba).Select(Function(k) New DataZasoby With {
                .Id = k.<stk:id>.Value, .Kod = k.<stk:code>.Value, .Ean = k.<stk:EAN>.Value, .Name = k.<stk:name>.Value,
                .ObjNazev = k.<stk:orderName>.Value, .Note = k.<stk:note>.Value, .Sklad = k.<stk:storage>.<typ:ids>.Value,
                .DPHNakup = k.<stk:purchasingRateVAT>.Value, .DPHProdej = k.<stk:sellingRateVAT>.Value,
                .CenaZaMjNakup = k.<stk:purchasingPrice>.Value, .CenaZaMjProdej = k.<stk:sellingPrice>.Value}).ToList
        End Function

        Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
            Dim a() As String = e.Argument
            Dim chyba As String = ""
            Dim zasoby As List(Of DataZasoby) = NactiZasoby(a(0), a(1), a(2), a(3), a(4), a(5), chyba)
            ' List and error are packed into one array, unpacked by position in
            ' RunWorkerCompleted.
            e.Result = {zasoby, chyba}
        End Sub

        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
            If e.Error IsNot Nothing Then
                ' An exception in DoWork is reported as an empty list plus its message, matching
                ' the shape of a normal failure.
                RaiseEvent EndDejZas(New List(Of DataZasoby), e.Error.Message)
            Else
                RaiseEvent EndDejZas(e.Result(0), e.Result(1))
            End If
        End Sub
    End Class
End Namespace
