''' <summary>
''' Tests loading price lists from CSV, Excel and XML into the GVData grid. Nacti is shared with
''' other test classes: it picks the format radio button, sets the path, clicks load and waits for
''' the form to be enabled again. Sloupce reads back the column names, each prefixed with its
''' 1-based number. The tests cover header row offset, encoding, sheet by name or by position,
''' repeated XML elements turned into columns, and the messages that stop a load before anything is
''' read.
''' </summary>
Public Class TestyNacteni
    ''' <summary>
    ''' Vybere soubor a formát, klikne na Načíst soubor a počká na konec načítání.
    ''' </summary>
    Public Shared Sub Nacti(p As Pomocnik, format As RadioButton, soubor As String)
        Dim hl As Hlavni = p.Hlavni
        format.Checked = True
        hl.TBVybSou.Text = soubor
        hl.BLoadFile.PerformClick()
        ' The form is also enabled again after a failed load, so this wait ends for failures too.
        p.Cekej(Function() hl.Enabled)
    End Sub

    Private Function Sloupce(hl As Hlavni) As String()
        Return hl.GVData.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray
    End Function

    <Fact>
    Sub Csv_s_kodovanim_a_radkem_hlavicky()
        Using p As New Pomocnik()
            Dim soubor As String = Path.Combine(p.Adresar, "cenik.csv")
            File.WriteAllLines(soubor, {"Ceník dodavatele", "Kod;Nazev;Cena", "A001;Šroub M6;""1 234,50 Kč""", "A002;Matice;3", "B001;Barva;4"}, Text.Encoding.GetEncoding("windows-1250"))
            Dim hl As Hlavni = p.Spust()
            ' NUDOdRow = 2 skips the title line, so the second line supplies the header names.
            hl.NUDOdRow.Value = 2
            hl.CBKodovani.Text = "windows-1250"
            hl.NUDCutRow.Value = 1
            Nacti(p, hl.RBCsv, soubor)
            Assert.Equal({"1 Kod", "2 Nazev", "3 Cena"}, Sloupce(hl))
            Assert.Equal("3", hl.LPolozek.Text)
            Assert.Equal("Šroub M6", hl.GVData(1, 0).Value)
            ' The grid keeps the raw cell text with only the quotes removed. Number conversion is
            ' not applied at load.
            Assert.Equal("1 234,50 Kč", hl.GVData(2, 0).Value)
            ' With NUDCutRow at 1, all three rows stay and the last one is expected in PeachPuff.
            Assert.Equal(Drawing.Color.PeachPuff, hl.GVData.Rows(2).DefaultCellStyle.BackColor)
            ' A successful load enables the backup button.
            Assert.True(hl.BZalDatabase.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Excel_podle_jmena_i_poradi_listu()
        Using p As New Pomocnik()
            Dim soubor As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "cenik.xlsx")
            Dim hl As Hlavni = p.Spust()
            hl.NUDOdRow.Value = 2
            hl.TBList.Text = "Cenik"
            Nacti(p, hl.RBXls, soubor)
            Assert.Equal({"1 Kod", "2 Nazev", "3 Cena"}, Sloupce(hl))
            Assert.Equal("3", hl.LPolozek.Text)
            Assert.Equal("Barva bílá 1 l", hl.GVData(1, 2).Value)

            ' NUDPorList = 1 makes the alternative Excel reader take the sheet at that position,
            ' which differs from the Cenik sheet and has a single Informace column.
            hl.NUDPorList.Value = 1
            hl.NUDOdRow.Value = 1
            Nacti(p, hl.RBXlsAlter, soubor)
            Assert.Equal({"1 Informace"}, Sloupce(hl))
            Assert.Equal("Platnost od 1. 12.", hl.GVData(0, 0).Value)
        End Using
    End Sub

    <Fact>
    Sub Chybejici_list_a_soubor_bez_dat_hlasi_duvod_a_nic_nenactou()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            hl.TBList.Text = "Neni"
            Nacti(p, hl.RBXls, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "cenik.xlsx"))
            Assert.Contains(p.Zpravy, Function(z) z.Contains("List Neni nebyl v souboru nalezen."))
            Assert.Equal("0", hl.LPolozek.Text)
            ' A missing sheet leaves zero items and keeps backup disabled.
            Assert.False(hl.BZalDatabase.Enabled)

            Nacti(p, hl.RBCsv, p.Soubor("cenik.csv", "Kod;Nazev"))
            ' A CSV with only a header row counts as having no data.
            Assert.EndsWith(" nelze načíst: Soubor neobsahuje žádná data.", p.Zpravy.Last)
            Assert.True(hl.Enabled)
            Assert.Equal("0", hl.LPolozek.Text)
        End Using
    End Sub

    <Fact>
    Sub Xml_radek_na_element_a_opakovany_parametr()
        Using p As New Pomocnik()
            ' Each polozka becomes a row and its simple children become columns. Each repeated
            ' param adds a column named by its n with the v value. So A002 gets Délka 6 and an
            ' empty Barva.
            Dim soubor As String = p.Soubor("cenik.xml", "<cenik><polozka><kod>A001</kod><cena>2,5</cena><param><n>Barva</n><v>modrá</v></param><param><n>Délka</n><v>30</v></param></polozka>",
                                            "<polozka><kod>A002</kod><cena>1</cena><param><n>Délka</n><v>6</v></param></polozka><polozka><kod>B001</kod><cena>249</cena></polozka></cenik>")
            Dim hl As Hlavni = p.Spust()
            hl.TBElementRepeat.Text = "polozka"
            hl.TBElementRepeatName.Text = "param"
            Nacti(p, hl.RBXml, soubor)
            Assert.Equal({"1 kod", "2 cena", "3 Barva", "4 Délka"}, Sloupce(hl))
            Assert.Equal("3", hl.LPolozek.Text)
            Assert.Equal("6", hl.GVData(3, 1).Value)
            Assert.Equal("", hl.GVData(2, 1).Value)
        End Using
    End Sub

    <Fact>
    Sub Spatna_pripona_a_prazdny_oddelovac_daji_zpravy_prvniho_kodu()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            Nacti(p, hl.RBCsv, p.Soubor("cenik.txt", "Kod"))
            hl.TBOddel.Text = ""
            Nacti(p, hl.RBCsv, p.Soubor("cenik.csv", "Kod"))
            hl.TBList.Text = ""
            Nacti(p, hl.RBXls, p.Soubor("cenik.xlsx", "Kod"))
            ' Exactly one message per attempt is expected. The separator is still empty during the
            ' Excel attempt, yet only the sheet-name message appears for it.
            Assert.Equal({"Není vybrán .csv soubor", "Není vyplněn oddělovač pro *.csv soubor!", "Jméno listu při importu s MS Office musí být zadáno!"}, p.Zpravy)
        End Using
    End Sub
End Class
