''' <summary>
''' Tests creating cards for codes missing from the unit when ChBZalozKarty is on. Nastav ticks the
''' option, sets the storage and price group, and maps code, name, price, per-unit price and the VAT
''' column. The VAT boxes turn the column values 0 and 12 into the rates none and low. Existing
''' cards are only updated. Missing storage, price group or key column stops the run before any
''' request file is written.
''' </summary>
Public Class TestyZalozeni
    Private Shared ReadOnly stk As XNamespace = "http://www.stormware.cz/schema/version_2/stock.xsd"
    Private Shared ReadOnly typ As XNamespace = "http://www.stormware.cz/schema/version_2/type.xsd"

    Private Shared Sub Nastav(hl As Hlavni, sklad As String, cenSkp As String)
        hl.ChBZalozKarty.Checked = True
        hl.CBSklad.Text = sklad
        hl.TBCenSkp.Text = cenSkp
        hl.NUDKodZas.Value = 1
        hl.NUDUprNazev.Value = 2
        hl.NUDProdCena.Value = 3
        ' The per-unit selling price reads the same third column as the selling price.
        hl.NUDCenaZaMjProdej.Value = 3
        hl.NUDDph.Value = 4
        hl.TBDph0.Text = "0"
        hl.TBDph1.Text = "12"
        hl.TBDphHigh.Text = "21"
    End Sub

    <Fact>
    Sub Karty_jen_pro_chybejici_kody_se_sazbou_DPH_a_pak_aktualizace()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            Nastav(hl, "ZBOZI", "SK")
            ' Column 5 supplies a total that is used when a row has no price.
            hl.NUDCelkem0DPHProdej.Value = 5
            ' An address name not found in the data does not stop the run.
            hl.CBAdr.Text = "Neznámá"
            TestyAktualizace.Aktualizuj(p, "Kod;Nazev;Cena;DPH;Celkem", "A001;Šroub M6;3;21;9", "N001;Hřebík 50 mm;0,8;12;9", "N002;Kniha;199;0;9", "N003;Lepidlo;;21;50")
            Assert.Equal({"Odeslání dokladů dokončeno."}, p.Zpravy)
            Dim karty = XElement.Load(p.Jednotka).Elements(stk + "stockHeader").ToList
            ' The three new cards N001 to N003 join the three existing ones, and A001 is not
            ' created again.
            Assert.Equal(6, karty.Count)
            Assert.Single(karty, Function(k) k.Element(stk + "code").Value = "A001")
            Dim hrebik As XElement = p.Karta("N001")
            Assert.Equal("Hřebík 50 mm", hrebik.Element(stk + "name").Value)
            Assert.Equal("0.8", hrebik.Element(stk + "sellingPrice").Value)
            ' The value 12 matches TBDph1, so the rate is low.
            Assert.Equal("low", hrebik.Element(stk + "sellingRateVAT").Value)
            Assert.Equal("ZBOZI", hrebik.Element(stk + "storage").Value)
            Assert.Equal("SK", hrebik.Element(stk + "typePrice").Value)
            Assert.Equal("none", p.Karta("N002").Element(stk + "sellingRateVAT").Value)
            Assert.Equal("3", p.Karta("A001").Element(stk + "sellingPrice").Value)
            ' N003 has no price, so it gets 50 from the total. Rows with a price keep it (A001 3,
            ' N001 0.8) despite their total of 9.
            Assert.Equal("50", p.Karta("N003").Element(stk + "sellingPrice").Value)
        End Using
    End Sub

    <Fact>
    Sub Bez_cenove_skupiny_skladu_a_klicoveho_sloupce_nic_neodesle()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            Nastav(hl, "ZBOZI", "")
            TestyNacteni.Nacti(p, hl.RBCsv, p.Soubor("cenik.csv", "Kod;Nazev;Cena;DPH", "N001;Hřebík;1;21"))
            hl.BAktualizovat.PerformClick()
            Nastav(hl, "", "")
            ' No wait between clicks: each is refused at once, and all three messages are awaited
            ' together.
            hl.BAktualizovat.PerformClick()
            Nastav(hl, "ZBOZI", "SK")
            hl.NUDKodZas.Value = 0
            hl.NUDUprEan.Value = 1
            hl.BAktualizovat.PerformClick()
            p.Cekej(Function() hl.Enabled AndAlso p.Zpravy.Count = 3)
            Assert.Equal({"Pokud chcete zakládat karty, musí být zadána cenová skupina existující v dané účetní jednotce.",
                          "Pokud chcete zakládat karty, musí být vybrán sklad.",
                          "Pro zakládání karet, musí být vybrán alespoň jeden sloupec definující - ""Kód"",""EAN"" nebo ""Název"""}, p.Zpravy)
            ' None of the three rejected runs leaves a file in the xml folder.
            Assert.False(Directory.EnumerateFiles(Path.Combine(p.Adresar, "xml")).Any)
        End Using
    End Sub

    <Fact>
    Sub Chyba_Pohody_se_ukaze_a_aktualizace_neprobehne()
        Using p As New Pomocnik({"pohoda", "", "neni.xml", "", "admin", "False", "True"})
            Dim hl As Hlavni = p.Spust()
            Nastav(hl, "ZBOZI", "SK")
            TestyAktualizace.Aktualizuj(p, "Kod;Nazev;Cena;DPH", "N001;Hřebík;1;21")
            ' The unit file does not exist, so the only message names it and no zasoby.xml request
            ' is left.
            Assert.Equal({"Účetní jednotka neni.xml neexistuje."}, p.Zpravy)
            Assert.False(File.Exists(Path.Combine(p.Adresar, "xml", "zasoby.xml")))
        End Using
    End Sub
End Class
