Imports ZALNOVIA

Public Class TestySablony
    ''' <summary>
    ''' Four ini lines carrying the licence. Without nastav.ini, template editing stays locked, as
    ''' TestyStart checks.
    ''' </summary>
    Private Shared ReadOnly licence() As String = {"12345678", "", "", "True"}

    Private Function Ulozene() As String()
        Return New PJK.SablNast().DejSeznamSablon("sablona")
    End Function

    <Fact>
    Sub Ulozena_sablona_vrati_vsechna_pole_i_po_restartu()
        Using p As New Pomocnik(ini:=licence)
            Dim hl As Hlavni = p.Spust()
            Dim obsl As New ObsluhaSablona
            hl.NUDKodZas.Value = 1
            hl.NUDProdCena.Value = 3
            hl.NUDCutRow.Value = 2
            hl.CBSklad.Text = "ZBOZI"
            hl.ChBSDphProd.Checked = True
            hl.NUDDph.Value = 5
            hl.TBDph1.Text = "12 %"
            hl.TBVP1.Text = "Barva;odstín"
            hl.NUDVP1Length.Value = 10
            hl.NUDVP1Col.Value = 4
            ' The name contains ';', the separator of the data/sablony.txt lines in TestyStart,
            ' yet it must come back whole.
            hl.CBSablona.Text = "Cenik;2026"
            hl.BSaveImp.PerformClick()
            ' This string covers the template fields, so any field that is not saved or not
            ' restored makes the later comparisons fail.
            Dim ulozeno As String = obsl.DejRetezSablona("sablona")

            obsl.ClearSabl(True)
            hl.CBSablona.Text = "Cenik;2026"
            ' ClearSabl empties the fields, and selecting the item must load them all back.
            hl.CBSablona.SelectedItem = "Cenik;2026"
            Assert.Equal(ulozeno, obsl.DejRetezSablona("sablona"))
            ' TBDph1 is expected to be enabled again once the loaded VAT settings apply.
            Assert.True(hl.TBDph1.Enabled)

            hl.Close()
            hl = p.Spust()
            Assert.Equal({"Cenik;2026"}, hl.CBSablona.Items.Cast(Of String))
            Assert.Equal(ulozeno, obsl.DejRetezSablona("sablona"))
        End Using
    End Sub

    <Fact>
    Sub Prejmenovat_kopie_a_smazat_meni_seznam()
        Using p As New Pomocnik(ini:=licence)
            Dim hl As Hlavni = p.Spust()
            hl.NUDKodZas.Value = 2
            hl.CBSablona.Text = "A"
            hl.BSaveImp.PerformClick()

            p.Dialog = Sub(f)
                           CType(f, SablRename).TBNazev.Text = "B"
                           f.AcceptButton.PerformClick()
                       End Sub
            hl.BRenameSabl.PerformClick()
            Assert.Equal({"B"}, Ulozene())
            Assert.Equal("B", hl.CBSablona.Text)
            Assert.True(hl.Enabled)

            p.Dialog = Sub(f)
                           CType(f, SablRename).TBNazev.Text = "C"
                           f.AcceptButton.PerformClick()
                       End Sub
            hl.BKopieSabl.PerformClick()
            Assert.Equal({"B", "C"}, Ulozene())
            ' The copy keeps the field values, here NUDKodZas = 2.
            Assert.Equal(2, hl.NUDKodZas.Value)

            p.Dialog = Sub(f)
                           CType(f, SablRename).TBNazev.Text = "B"
                           f.AcceptButton.PerformClick()
                           ' After OK with the existing name B, Cancel closes the dialog. The test
                           ' then waits for the message.
                           f.CancelButton.PerformClick()
                       End Sub
            hl.BRenameSabl.PerformClick()
            p.Cekej(Function() p.Zpravy.Count > 0)
            Assert.Equal({"Šablona B již existuje."}, p.Zpravy)
            Assert.Equal({"B", "C"}, Ulozene())
            Assert.True(hl.Enabled)

            hl.BDelSabl.PerformClick()
            ' Delete acts on the current template, C after the copy: B remains and the fields
            ' reset, with NUDKodZas at 0.
            Assert.Equal({"B"}, Ulozene())
            Assert.Equal("", hl.CBSablona.Text)
            Assert.Equal(0, hl.NUDKodZas.Value)

            hl.BSaveImp.PerformClick()
            Assert.Equal("Není zadán název šablony - nelze uložit.", p.Zpravy.Last)
        End Using
    End Sub
End Class
