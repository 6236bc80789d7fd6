''' <summary>
''' Tests what Hlavni shows right after start: settings and licence values from the ini given to
''' Pomocnik, and template names from data/sablony.txt. It also tests which parts stay locked
''' without nastav.ini. The chosen file, format and separator must be written to nastav.csv on close
''' and restored on the next start.
''' </summary>
Public Class TestyStart
    <Fact>
    Sub Start_cte_nastaveni_licenci_a_seznam_sablon()
        Using p As New Pomocnik(ini:={"12345678", "", "tajne", "True", "", "", "", "", "", "", "True"})
            ' The second field of each line is the template name shown in the combo, in file
            ' order.
            p.Soubor("data/sablony.txt", "sablona;Cenik;1", "sablona;Druhy;2")
            Dim hl As Hlavni = p.Spust()
            ' The relative pohoda path from the ini is expected to resolve under the test folder.
            Assert.Equal(Path.Combine(p.Adresar, "pohoda"), hl.PathPohoda)
            Assert.Equal("ukazka.xml", hl.Database)
            Assert.Equal("admin", hl.NameUziv)
            Assert.True(hl.BezZalohy)
            Assert.Equal("12345678", hl.IcZak)
            Assert.Equal("tajne", hl.PassUziv)
            Assert.True(hl.SkrytSQL)
            Assert.True(hl.GBSablona.Enabled)
            Assert.True(hl.BFirmy.Visible)
            Assert.Equal({"Cenik", "Druhy"}, hl.CBSablona.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Sub Bez_nastav_ini_zustava_uprava_sablon_a_vice_firem_zamcena()
        Using p As New Pomocnik()
            Dim hl As Hlavni = p.Spust()
            Assert.False(hl.GBSablona.Enabled)
            Assert.False(hl.BFirmy.Visible)
            Assert.Equal("", hl.IcZak)
        End Using
    End Sub

    ''' <summary>
    ''' The third case puts ';', a space and '%' in the file name, which must survive nastav.csv
    ''' unchanged.
    ''' </summary>
    <Theory, InlineData("cenik.csv", ","), InlineData("cenik.csv", ""), InlineData("cenik;2026 %.csv", ",")>
    Sub Vybrany_soubor_a_format_preziji_restart_v_nastav_csv(soubor As String, oddelovac As String)
        Using p As New Pomocnik()
            Dim cenik As String = p.Soubor(soubor, "Kod;Cena")
            Dim hl As Hlavni = p.Spust()
            hl.TBVybSou.Text = cenik
            hl.RBCsv.Checked = True
            hl.TBOddel.Text = oddelovac
            hl.Close()
            Assert.True(File.Exists("nastav.csv"))
            hl = p.Spust()
            Assert.Equal(cenik, hl.TBVybSou.Text)
            Assert.Equal(soubor, hl.LVybSou.Text)
            Assert.True(hl.RBCsv.Checked)
            ' An empty separator comes back as ';'. LVybSou shows just the file name.
            Assert.Equal(If(oddelovac = "", ";", oddelovac), hl.TBOddel.Text)
            Assert.True(hl.BLoadFile.Enabled)
        End Using
    End Sub
End Class
