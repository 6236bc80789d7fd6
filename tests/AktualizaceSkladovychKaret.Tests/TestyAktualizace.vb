''' <summary>
''' Tests updating existing stock cards from a price list, and the number parsing behind it.
''' Aktualizuj is also used by other test classes: it loads a CSV through TestyNacteni.Nacti, clicks
''' update and waits for the final report. Column pickers such as NUDKodZas take a 1-based CSV
''' column number. Results are read back from the updated cards.
''' </summary>
Public Class TestyAktualizace
    ''' <summary>
    ''' Namespace of the card elements read back here: name, sellingPrice and purchasingPrice.
    ''' </summary>
    Private Shared ReadOnly stk As XNamespace = "http://www.stormware.cz/schema/version_2/stock.xsd"

    ''' <summary>
    ''' Načte CSV a klikne na Aktualizovat; vrátí se po konci celé akce.
    ''' </summary>
    Public Shared Sub Aktualizuj(p As Pomocnik, ParamArray radky() As String)
        Dim hl As Hlavni = p.Hlavni
        TestyNacteni.Nacti(p, hl.RBCsv, p.Soubor("cenik.csv", radky))
        hl.BAktualizovat.PerformClick()
        ' The wait ends only when the form is enabled again and at least one message has been
        ' captured, so callers can assert on p.Zpravy straight away.
        p.Cekej(Function() hl.Enabled AndAlso p.Zpravy.Count > 0)
    End Sub

    <Fact>
    Sub Aktualizace_podle_kodu_zmeni_karty_v_jednotce()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            hl.NUDKodZas.Value = 1
            hl.NUDUprNazev.Value = 2
            hl.NUDProdCena.Value = 3
            hl.NUDNakCena.Value = 4
            Aktualizuj(p, "Kod;Nazev;Prodej;Nakup", "A001;Šroub M6 nerez;1 234,50 Kč;800", "B001;Barva bílá 1 l;""249,90"";150,5")
            Assert.Equal({"Odeslání dokladů dokončeno."}, p.Zpravy)
            Assert.Equal("Šroub M6 nerez", p.Karta("A001").Element(stk + "name").Value)
            ' Worked case: '1 234,50 Kč' has space grouping, a decimal comma and currency text,
            ' and reaches the card as '1234.50'. The quoted '249,90' becomes '249.90'.
            Assert.Equal("1234.50", p.Karta("A001").Element(stk + "sellingPrice").Value)
            Assert.Equal("800", p.Karta("A001").Element(stk + "purchasingPrice").Value)
            Assert.Equal("249.90", p.Karta("B001").Element(stk + "sellingPrice").Value)
            ' A002 is not in the CSV, so its selling price of 1 is expected to stay unchanged.
            Assert.Equal("1", p.Karta("A002").Element(stk + "sellingPrice").Value)
        End Using
    End Sub

    <Fact>
    Sub Nenalezeny_kod_vrati_poznamku_Pohody()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            hl.NUDKodZas.Value = 1
            hl.NUDProdCena.Value = 2
            Aktualizuj(p, "Kod;Prodej", "A001;5", "X999;7")
            Assert.Equal(2, p.Zpravy.Count)
            ' X999 fails as a separate item message, yet A001 from the same batch is still set to
            ' 5.
            Assert.Equal("Import neproběhl: " & vbCrLf & "ZAS1: Skladová karta podle filtru nenalezena.", p.Zpravy(0))
            Assert.Equal("Odeslání dokladů neproběhlo správně", p.Zpravy(1))
            Assert.Equal("5", p.Karta("A001").Element(stk + "sellingPrice").Value)
        End Using
    End Sub

    <Fact>
    Sub Objednaci_nazev_najde_kartu_pres_zasoby_Pohody()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            hl.NUDObjNaz.Value = 1
            hl.NUDProdCena.Value = 2
            Aktualizuj(p, "ObjNazev;Prodej", "MA-M6;1,75", "NEZNAMY;9")
            ' Unlike an unknown code, the unmatched NEZNAMY row does not turn the result into a
            ' failure.
            Assert.Equal({"Odeslání dokladů dokončeno."}, p.Zpravy)
            Assert.Equal("1.75", p.Karta("A002").Element(stk + "sellingPrice").Value)
        End Using
    End Sub

    <Fact>
    Sub Cisla_pro_vypocet_a_pro_Pohodu()
        Dim cisla As New PJK.Cisla
        ' DejCisloVypocet returns a number, or Nothing for empty or non-numeric text.
        ' DejCisloPohoda returns dot-decimal text, so '1 234,50 Kč' gives '1234.5'.
        Assert.Equal(1234.5, CDbl(cisla.DejCisloVypocet("1 234,50 Kč")))
        Assert.Equal(-12.0, CDbl(cisla.DejCisloVypocet("-12 EUR")))
        Assert.Null(cisla.DejCisloVypocet(""))
        Assert.Null(cisla.DejCisloVypocet("na dotaz"))
        Assert.Equal("1234.5", cisla.DejCisloPohoda("1 234,50 Kč"))
        Assert.Equal("0.25", cisla.DejCisloPohoda(0.25))
    End Sub
End Class
