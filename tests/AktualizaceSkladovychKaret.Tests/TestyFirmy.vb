Imports ZALNOVIA

Public Class TestyFirmy
    <Fact>
    Sub Firmy_z_dialogu_a_aktualizace_jednotky_vybrane_firmy()
        ' A licence line of this shape makes BFirmy visible, as TestyStart checks.
        Using p As New Pomocnik(ini:={"12345678", "", "", "True", "", "", "", "", "", "", "True"})
            Dim beta As String = Path.Combine(p.Adresar, "pohoda", "Data", "beta.xml")
            ' A copy of the unit named beta.xml serves as the second company's data file.
            File.Copy(p.Jednotka, beta)
            Dim hl As Hlavni = p.Spust()
            TestyAdresy.NactiZPohody(p)
            hl.Close()
            hl = p.Spust()
            ' After reading from the accounting data and restarting, the storage combo is expected
            ' to hold ZBOZI and MATERIAL.
            Assert.Equal({"ZBOZI", "MATERIAL"}, hl.CBSklad.Items.Cast(Of String))
            ' Each grid row holds number, name, IČ and file. Alfa has no file, while Beta points
            ' to beta.xml.
            p.Dialog = Sub(f)
                           Dim grid As DataGridView = CType(f, CisFirmy).GVFirmy
                           grid.Rows.Add("1", "Alfa", "11111111", "")
                           grid.Rows.Add("2", "Beta", "22222222", "beta.xml")
                           f.AcceptButton.PerformClick()
                       End Sub
            hl.BFirmy.PerformClick()
            Assert.Equal({"Alfa", "Beta"}, hl.CBFirma.Items.Cast(Of String))
            ' A company is stored by name as 'IČ;file'.
            Assert.Equal("22222222;beta.xml", New CisFirmyFunkce().dejFirmu("Beta"))

            Dim puvodni As String = File.ReadAllText(p.Jednotka)
            hl.CBFirma.SelectedItem = "Beta"
            hl.NUDKodZas.Value = 1
            hl.NUDProdCena.Value = 2
            TestyAktualizace.Aktualizuj(p, "Kod;Cena", "A002;8")
            ' With Beta selected, the update writes to beta.xml and leaves the default unit
            ' byte-identical. The request carries Beta's IČ as the ico attribute.
            Assert.Equal(puvodni, File.ReadAllText(p.Jednotka))
            Assert.Contains("<stk:sellingPrice>8</stk:sellingPrice>", File.ReadAllText(beta))
            Assert.Equal("22222222", XElement.Load(Path.Combine(p.Adresar, "xml", "zasoby.xml")).@ico)

            hl.CBFirma.SelectedItem = "Alfa"
            TestyAktualizace.Aktualizuj(p, "Kod;Cena", "A002;9")
            ' Alfa has an empty file column, so its update lands in the default unit again.
            Assert.Equal("9", p.Karta("A002").Elements.Single(Function(e) e.Name.LocalName = "sellingPrice").Value)
        End Using
    End Sub
End Class
