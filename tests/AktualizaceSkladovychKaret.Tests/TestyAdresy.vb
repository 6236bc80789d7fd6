Imports ZALNOVIA

''' <summary>
''' End-to-end tests of the address and store lists through the main form. They cover fetching from
''' Pohoda.exe, reloading the cached files after a restart without the executable, the error path
''' that empties the lists, picking entries in the dialogs, and a stock update that carries the
''' chosen store and supplier. Each test builds its own Pomocnik.
''' </summary>
Public Class TestyAdresy
    Private Shared ReadOnly upravaSablon() As String = {"", "", "", "True"}

    Friend Shared Sub NactiZPohody(p As Pomocnik)
        p.Hlavni.BAktAdrSkl.PerformClick()
        ' The fetch runs on a background worker, so the wait lasts until the form is enabled again
        ' and a message has been recorded.
        p.Cekej(Function() p.Hlavni.Enabled AndAlso p.Zpravy.Count > 0)
    End Sub

    <Fact>
    Sub Nacteni_ulozeni_a_cteni_po_restartu()
        Using p As New Pomocnik(ini:=upravaSablon)
            Dim hl As Hlavni = p.Spust()
            NactiZPohody(p)
            Assert.Equal({"Načtení dokončeno."}, p.Zpravy)
            Assert.Equal({"Velkoobchod Šroubek s.r.o.", "Barvy Praha a.s."}, hl.CBAdr.Items.Cast(Of String))
            Assert.Equal({"ZBOZI", "MATERIAL"}, hl.CBSklad.Items.Cast(Of String))
            hl.Close()
            ' Deleting the executable proves that the second start reads the cached data files
            ' instead of fetching.
            File.Delete(Path.Combine(p.Adresar, "pohoda", "Pohoda.exe"))
            hl = p.Spust()
            Assert.Equal({"ZBOZI", "MATERIAL"}, hl.CBSklad.Items.Cast(Of String))
            ' p2dAdresa is column by row, so (0, 1) is the id of the second address.
            Assert.Equal("12", hl.p2dAdresa(0, 1))
        End Using
    End Sub

    <Fact>
    Sub Spatna_cesta_k_Pohode_hlasi_chybu_a_vyprazdni_seznamy()
        Using p As New Pomocnik({"/neni/pohoda", "", "ukazka.xml", "", "admin", "False", "True"}, upravaSablon)
            Dim hl As Hlavni = p.Spust()
            hl.CBSklad.Items.Add("STARY")
            NactiZPohody(p)
            ' The missing-program error must be the only message, and the STARY entry added
            ' beforehand must be gone.
            Assert.Equal({"Nenalezen program " & Path.Combine("/neni/pohoda", "Pohoda.exe")}, p.Zpravy)
            Assert.Empty(hl.CBSklad.Items)
        End Using
    End Sub

    <Fact>
    Sub Vyber_skladu_a_adresy_v_dialozich()
        Using p As New Pomocnik(ini:=upravaSablon)
            Dim hl As Hlavni = p.Spust()
            NactiZPohody(p)
            p.Dialog = Sub(f)
                           Dim grid As DataGridView = f.Controls.OfType(Of DataGridView).Single
                           ' Row 1 is the second store, so its column 1 gives MATERIAL.
                           grid.CurrentCell = grid(0, 1)
                           f.AcceptButton.PerformClick()
                       End Sub
            hl.BSklad.PerformClick()
            Assert.Equal("MATERIAL", hl.CBSklad.Text)
            Assert.True(hl.Enabled)

            hl.CBAdr.Text = "Barvy Praha a.s."
            ' Cancelling must leave the typed text in place.
            p.Dialog = Sub(f) f.CancelButton.PerformClick()
            hl.BAdresa.PerformClick()
            Assert.Equal("Barvy Praha a.s.", hl.CBAdr.Text)
            Assert.True(hl.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Aktualizace_filtruje_sklad_a_posila_dodavatele_vybrane_adresy()
        Using p As New Pomocnik(ini:=upravaSablon)
            Dim hl As Hlavni = p.Spust()
            NactiZPohody(p)
            p.Zpravy.Clear()
            hl.CBSklad.Text = "MATERIAL"
            hl.CBAdr.Text = "Barvy Praha a.s."
            hl.NUDKodZas.Value = 1
            hl.NUDProdCena.Value = 2
            ' The file has the header Kod;Cena and one row, B001;260, and the spinners are set to
            ' 1 and 2 beforehand.
            TestyAktualizace.Aktualizuj(p, "Kod;Cena", "B001;260")
            Assert.Equal({"Odeslání dokladů dokončeno."}, p.Zpravy)
            Dim stk As XNamespace = "http://www.stormware.cz/schema/version_2/stock.xsd"
            Dim typ As XNamespace = "http://www.stormware.cz/schema/version_2/type.xsd"
            Dim balik As XElement = XElement.Load(Path.Combine(p.Adresar, "xml", "zasoby.xml"))
            Assert.Equal("MATERIAL", balik.Descendants(typ + "ids").Single.Value)
            ' 12 is the id of Barvy Praha a.s. in the sample unit, as the restart test also
            ' asserts.
            Assert.Equal("12", p.Karta("B001").Element(stk + "supplier").Value)
            Assert.Equal("260", p.Karta("B001").Element(stk + "sellingPrice").Value)
        End Using
    End Sub
End Class
