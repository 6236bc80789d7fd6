Imports ZALNOVIA

Public Class TestyNastaveni
    <Fact>
    Sub Ulozene_nastaveni_nacte_Hlavni_a_licence_v_ini_zustane()
        ' An 11-line ini whose second and third lines hold old values, and whose other lines
        ' include the licence.
        Dim ini() As String = {"12345678", "stare", "stare", "True", "2027-01-01", "False", "False", "", "", "", "True"}
        Using p As New Pomocnik(ini:=ini)
            Dim hl As Hlavni = p.Spust()
            p.Dialog = Sub(f)
                           Dim n As Nastaveni = f
                           Assert.True(n.TBServerName.Visible)
                           n.TBPathPohoda.Text = "/opt/pohoda"
                           n.TBDatabase.Text = "StwPh_12345678_2026"
                           n.TBServerName.Text = "server\POHODA"
                           n.TBNameAdmin.Text = "sa"
                           n.TBPassAdmin.Text = "heslo1"
                           n.TBNameUziv.Text = "Novák"
                           n.TBPassUziv.Text = "heslo2"
                           n.ChBNotMicrosoftPass.Checked = True
                           n.ChBBezZalohy.Checked = False
                           f.AcceptButton.PerformClick()
                       End Sub
            hl.BNastav.PerformClick()
            ' All seven text fields from the dialog reach Hlavni's properties after OK.
            Assert.Equal({"/opt/pohoda", "StwPh_12345678_2026", "server\POHODA", "sa", "heslo1", "Novák", "heslo2"},
                         {hl.PathPohoda, hl.Database, hl.ServerName, hl.NameAdmin, hl.PassAdmin, hl.NameUziv, hl.PassUziv})
            Assert.True(hl.NotMicrosoftPass)
            Assert.False(hl.BezZalohy)
            Assert.True(hl.Enabled)
            ' Saving is expected to rewrite only the second and third ini lines, with the admin
            ' and user passwords. The other nine lines stay as they were.
            ini(1) = "heslo1"
            ini(2) = "heslo2"
            Assert.Equal(ini, File.ReadAllLines("nastav.ini"))
        End Using
    End Sub

    <Fact>
    Sub Storno_nic_nezapise_a_prazdny_uzivatel_neprojde_kontrolou()
        Using p As New Pomocnik({"/opt/pohoda", "", "ukazka.xml", "", "", "False", "False"})
            Dim hl As Hlavni = p.Spust()
            p.Dialog = Sub(f)
                           CType(f, Nastaveni).TBNameUziv.Text = "jiny"
                           ' Cancel must discard the typed user name and write no ini.
                           f.CancelButton.PerformClick()
                       End Sub
            hl.BNastav.PerformClick()
            Assert.False(File.Exists("nastav.ini"))
            Assert.Equal("", hl.NameUziv)
            TestyNacteni.Nacti(p, hl.RBCsv, p.Soubor("cenik.csv", "Kod"))
            ' Without a user name the load is refused with this single message before the file is
            ' read.
            Assert.Equal({"Není zadáno jméno uživatele pro přihlášení do SW Pohoda!"}, p.Zpravy)
        End Using
    End Sub
End Class
