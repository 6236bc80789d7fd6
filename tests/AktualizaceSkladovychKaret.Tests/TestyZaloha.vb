''' <summary>
''' Tests the backup step that gates updating. Zalohuj loads a one-row CSV, clicks backup and waits
''' for a message. Backing up a file unit copies it into pohoda/Zalohy, and only success enables
''' BAktualizovat. A missing unit file or an unreachable SQL server yields 'Záloha neproběhla' and
''' keeps update disabled.
''' </summary>
Public Class TestyZaloha
    Private Shared Sub Zalohuj(p As Pomocnik)
        TestyNacteni.Nacti(p, p.Hlavni.RBCsv, p.Soubor("cenik.csv", "Kod;Cena", "A001;5"))
        p.Hlavni.BZalDatabase.PerformClick()
        p.Cekej(Function() p.Hlavni.Enabled AndAlso p.Zpravy.Count > 0)
    End Sub

    <Fact>
    Sub Zaloha_zkopiruje_soubor_jednotky_a_povoli_aktualizaci()
        Using p As New Pomocnik({"pohoda", "", "ukazka.xml", "", "admin", "False", "False"})
            Dim hl As Hlavni = p.Spust()
            Assert.False(hl.BAktualizovat.Enabled)
            Zalohuj(p)
            Assert.Equal({"Záloha účetní jednotky ukazka.xml dokončena."}, p.Zpravy)
            Dim zaloha As String = Directory.GetFiles(Path.Combine(p.Adresar, "pohoda", "Zalohy")).Single
            ' Example name: ukazka_ followed by 8 digits, an underscore, 6 digits and .xml.
            Assert.Matches("ukazka_\d{8}_\d{6}\.xml$", zaloha)
            Assert.Equal(File.ReadAllBytes(p.Jednotka), File.ReadAllBytes(zaloha))
            Assert.True(hl.BAktualizovat.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Chybejici_jednotka_hlasi_duvod_a_aktualizaci_nepovoli()
        Using p As New Pomocnik({"pohoda", "", "neni.xml", "", "admin", "False", "False"})
            Dim hl As Hlavni = p.Spust()
            Zalohuj(p)
            ' The message names the unit path relative to the configured pohoda folder.
            Assert.Equal({"Záloha neproběhla: Nenalezen soubor účetní jednotky " & Path.Combine("pohoda", "Data", "neni.xml")}, p.Zpravy)
            Assert.False(hl.BAktualizovat.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Zaloha_na_nedostupnem_SQL_serveru_selze()
        ' The server uses the host,port form, and port 1 on localhost is expected to refuse the
        ' connection.
        Using p As New Pomocnik({"pohoda", "localhost,1", "StwPh_1_2026", "sa", "admin", "True", "False"}, {"", "heslo", "", "", "", "", "False"})
            Dim hl As Hlavni = p.Spust()
            Zalohuj(p)
            Assert.StartsWith("Záloha neproběhla: ", p.Zpravy.Single)
            Assert.False(hl.BAktualizovat.Enabled)
        End Using
    End Sub
End Class
