Imports System.ComponentModel
Imports <xmlns:typ="http://www.stormware.cz/schema/version_2/type.xsd">
Imports <xmlns:stk="http://www.stormware.cz/schema/version_2/stock.xsd">

Namespace Global.PJK
    ''' <summary>
    ''' Založí v Pohodě kartu pro každou položku, jejíž kód (bez kódu EAN) ve skladu ještě není;
    ''' konec hlásí EndZalozKarty s "" nebo chybami.
    ''' </summary>
    Public Class ZalozKarty
        ''' <summary>
        ''' Raised from RunWorkerCompleted, so on the context that called RunWorkerAsync, with "" on
        ''' success or the error text.
        ''' </summary>
        Public Event EndZalozKarty(chyba As String)
        ''' <summary>
        ''' One worker per instance; starting it again while it runs makes RunWorkerAsync throw.
        ''' </summary>
        Private WithEvents BGW As New BackgroundWorker

        Public Sub ZalozKarty(cesta As String, ic As String, databaze As String, uzivatel As String, heslo As String, sklad As String,
                              polozky As List(Of DataZasoby), dodavatel As String, cenSkupina As String)
            ' DoWork reads the arguments by position: 0 path, 1 IČ, 2 database, 3 user, 4
            ' password, 5 storage, 6 items, 7 supplier, 8 price group.
            BGW.RunWorkerAsync({cesta, ic, databaze, uzivatel, heslo, sklad, polozky, dodavatel, cenSkupina})
        End Sub

        ''' <summary>
        ''' Empty or Nothing gives Nothing, so the price element is written with no content;
        ''' otherwise an invariant-culture number, e.g. "1 234,50" becomes "1234.5".
        ''' </summary>
        Private Function Cena(hodnota As String) As String
            Return If(String.IsNullOrEmpty(hodnota), Nothing, New Cisla().DejCisloPohoda(hodnota))
        End Function

        Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
            Dim a() As Object = e.Argument
            Dim chyba As String = ""
            ' Existing cards of the storage are read first in the same worker; a read error ends
            ' the work with that error and nothing is sent.
            Dim karty As List(Of DataZasoby) = DejZas.NactiZasoby(a(0), a(1), a(2), a(3), a(4), a(5), chyba)
            If chyba <> "" Then
                e.Result = chyba
                Return
            End If
            ' With a code, an item is new when no card has that code; without a code it needs an
            ' EAN that no card has; items with neither are skipped. The supplier element is left
            ' out entirely when a(7) is "". The query is lazy and is evaluated by Any and again by
            ' ToList.
            Dim nove = From p In CType(a(6), List(Of DataZasoby))
                       Where If(p.Kod <> "", Not karty.Any(Function(k) k.Kod = p.Kod), p.Ean <> "" AndAlso Not karty.Any(Function(k) k.Ean = p.Ean))
                       Select <stk:stock version="2.0">
                                  <stk:stockHeader>
                                      <stk:stockType>card</stk:stockType>
                                      <stk:code><%= p.Kod %></stk:code>
                                      <stk:EAN><%= p.Ean %></stk:EAN>
                                      <stk:name><%= p.Name %></stk:name>
                                      <stk:orderName><%= p.ObjNazev %></stk:orderName>
                                      <stk:note><%= p.Note %></stk:note>
                                      <stk:storage><typ:ids><%= a(5) %></typ:ids></stk:storage>
                                      <stk:typePrice><typ:ids><%= a(8) %></typ:ids></stk:typePrice>
                                      <%= If(a(7) = "", Nothing, <stk:supplier><typ:id><%= a(7) %></typ:id></stk:supplier>) %>
                                      <stk:purchasingRateVAT><%= p.DPHNakup %></stk:purchasingRateVAT>
                                      <stk:sellingRateVAT><%= p.DPHProdej %></stk:sellingRateVAT>
                                      <stk:purchasingPrice><%= Cena(p.CenaZaMjNakup) %></stk:purchasingPrice>
                                      <stk:sellingPrice><%= Cena(p.CenaZaMjProdej) %></stk:sellingPrice>
                                  </stk:stockHeader>
                              </stk:stock>
            ' No package is sent when there are no new items, so chyba stays "".
            If nove.Any Then chyba = New KontrolaXml().PosliData("zalozkarty", a(1), a(2), a(0), a(3), a(4), nove.ToList, Nothing)
            e.Result = chyba
        End Sub

        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
            ' An exception thrown in DoWork is reported by its message in place of the result.
            RaiseEvent EndZalozKarty(If(e.Error Is Nothing, e.Result, e.Error.Message))
        End Sub
    End Class
End Namespace
