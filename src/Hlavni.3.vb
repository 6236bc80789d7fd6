Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    'Je vyžadováno Návrháři Windows Form.

    Private Sub BAktualoizovat_Click(sender As Object, e As EventArgs) Handles BAktualizovat.Click
        If automat = True Then
            ' The log goes to the current working directory, which is not necessarily the
            ' program's folder.
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena odesílání dat.")
        End If

        ' Reset at the start of every run and handed on to whichever operation runs below.
        bDajZas = False
        Dim ZprCh As String = ""
        Dim KontrNast As New KontrNastaveni
        If KontrNast.Kontrola(ZprCh, 1) Then
            'zkontroluji zda není zadána cesta pro obrázky, ale neexistuje
            Dim OK As Boolean = True
            ' The folder is checked only when an image column is set and a path was typed. An
            ' empty path with an image column set still passes.
            If Not TBObrPath.Text.Equals(String.Empty) And NUDObr.Value > 0 Then

                If Not IO.Directory.Exists(TBObrPath.Text) Then OK = False
            End If

            If OK Then
                If ChBZalozKarty.Checked Then
                    'založení karet
                    Dim zprCh2 As String = ""
                    If TBCenSkp.Text = "" Then zprCh2 = "Pokud chcete zakládat karty, musí být zadána cenová skupina existující v dané účetní jednotce."
                    ' This check runs last, so when both fields are empty only the warehouse
                    ' message is shown.
                    If CBSklad.Text = "" Then zprCh2 = "Pokud chcete zakládat karty, musí být vybrán sklad."

                    If Not zprCh2 = "" Then
                        MessageBox.Show(zprCh2, "Chyba",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim obslZalKarty As New ObsluhaZalozKarty
                        If automat = True Then
                            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájeno zakládání karet.")
                        End If
                        obslZalKarty.ZalozKarty(automat, bDajZas)
                    End If
                Else
                    'Aktualizace karet

                    If NUDKodZas.Value > 0 Or NUDEANZas.Value > 0 Or NUDNazZas.Value > 0 Or NUDObjNaz.Value > 0 Then
                        Dim ObslAktKarty As New AktualizujKarty
                        If automat = True Then
                            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena aktualizace karet.")
                        End If
                        ObslAktKarty.Aktualizuj(automat, bDajZas)
                    Else
                        MessageBox.Show("Musí být vybrán alespoň jeden sloupec definující klíč pro hledání - ""Kód"",""EAN"",""Název"" nebo ""Objednací název""", "Chyba",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Else
                MessageBox.Show("Pokud chcete aktualizovat obrázky, musí být vybrána existující cesta k obrázkům pro danou firmu v sw Pohoda!", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show(ZprCh, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


#Region "Obsluha hlavní formulář"
    ''' <summary>
    ''' The template is loaded both on selection and on leave, so a name typed without selecting
    ''' from the list is loaded too.
    ''' </summary>
    Private Sub CBSablona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBSablona.SelectedIndexChanged
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
    End Sub

    Private Sub CBSablona_Leave(sender As Object, e As EventArgs) Handles CBSablona.Leave
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
    End Sub

    Private Sub BRenameSabl_Click(sender As Object, e As EventArgs) Handles BRenameSabl.Click
        ' The form stays disabled until the rename dialog raises one of its close events.
        Enabled = False
        SablNastRen.ShowIn("renam", "sablona", CBSablona.Text)
    End Sub

    Private Sub BKopieSabl_Click(sender As Object, e As EventArgs) Handles BKopieSabl.Click
        Enabled = False
        SablNastRen.ShowIn("kopie", "sablona", CBSablona.Text)
    End Sub

    Private Sub JenKonecRename() Handles SablNastRen.CloseForm
        Enabled = True
    End Sub

    Private Sub KonecRename(ByVal newName As String) Handles SablNastRen.CloseFormOk
        ' The items are cleared before the new name is set. The template is then loaded under its
        ' new name and the list is rebuilt from storage.
        CBSablona.Items.Clear()
        CBSablona.Text = newName
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
    End Sub

    Private Sub BDelSabl_Click(sender As Object, e As EventArgs) Handles BDelSabl.Click
        sablNast.DelSabl("sablona", CBSablona.Text)
        CBSablona.Items.Clear()

        ' Deletion also clears the template fields, so values from the removed template are not
        ' kept.
        obslSablona.ClearSabl(True)

        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
    End Sub

    Private Sub BAktAdrSkl_Click(sender As Object, e As EventArgs) Handles BAktAdrSkl.Click
        Dim KontrNast As New KontrNastaveni

        Dim ZprCh As String = ""

        If KontrNast.Kontrola(ZprCh, 2) Then
            'Existuje nastavení serveru a databáze

            Enabled = False
            progress.ShowIn(ProgressBarStyle.Marquee, "Načtení dat", "Načtení adres, skladů, středisek a zakázek.", "", "")
            ' The global settings are the defaults. They are overridden by the "IC;DB" string
            ' stored for the chosen company, and an empty part keeps its default. For example,
            ' "A;" replaces only the IC and keeps the global database.
            Dim IcZ As String = IcZak
            Dim DBZ As String = Database

            'zjistím, zda je pro vybranou firmu uloženo IC a DB
            Dim ObsFirmy As New ZALNOVIA.CisFirmyFunkce
            Dim dejFirmu As String = ObsFirmy.dejFirmu(CBFirma.Text)
            If Not dejFirmu.Equals("") Then
                Dim hodn() As String = dejFirmu.Split(";"c)
                If hodn.Length > 0 Then
                    If Not hodn(0).Equals("") Then IcZ = hodn(0)
                End If
                If hodn.Length > 1 Then
                    If Not hodn(1).Equals("") Then DBZ = hodn(1)
                End If
            End If

            NactiAdrSkl.NactiAdrSkl(PathPohoda, IcZ, DBZ, NameUziv, PassUziv, True, True, True, MultiLicence)
        Else
            MessageBox.Show(ZprCh, "Chyba nastavení",
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ZavriSkladDetail() Handles ViewSklady.CloseForm
        Enabled = True
    End Sub

    Private Sub ZavriAdresuDetail() Handles ViewAdresy.CloseForm
        Enabled = True
    End Sub

    Private Sub DejSkladOk(sklad As String) Handles ViewSklady.CloseFormOk
        ' An empty result means nothing was chosen, so the current text is kept.
        If Not sklad = "" Then
            CBSklad.Text = sklad
        End If
    End Sub

    Private Sub DejAdresuOk(adresa As String) Handles ViewAdresy.CloseFormOk
        If Not adresa = "" Then
            CBAdr.Text = adresa
        End If
    End Sub

    Private Sub BSklad_Click(sender As Object, e As EventArgs) Handles BSklad.Click
        Enabled = False
        ViewSklady.ShowIn(p2dSklad)
    End Sub

    Private Sub BAdresa_Click(sender As Object, e As EventArgs) Handles BAdresa.Click
        Enabled = False
        ViewAdresy.ShowIn(p2dAdresa)
    End Sub

    Private Sub Hlavni_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim oblast As Rectangle
        If Parent IsNot Nothing Then
            oblast = Parent.RectangleToScreen(Parent.ClientRectangle)
        Else
            oblast = Screen.FromPoint(Location).WorkingArea
        End If
        ' The form is recentred on every resize, within the parent's client area or else the
        ' screen working area. For a 1920-wide area and an 800-wide form, the left edge is 560
        ' past the area's left.
        Dim posX As Integer = oblast.Left + (oblast.Width - Width) \ 2
        Dim posY As Integer = oblast.Top + (oblast.Height - Height) \ 2
        Location = New Point(posX, posY)
    End Sub

    Private Sub ZalohaPohoda_DejVysl(ok As Boolean) Handles ZalohaPohoda.DejVysl
        If ok Then
            BAktualizovat.Enabled = True
            ' Suppressed in automatic mode so an unattended run is not blocked by a dialog.
            If Not automat = True Then MessageBox.Show("Záloha účetní jednotky " & Database & " dokončena.", "Info",
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        progress.Hide()
        Activate()
        Enabled = True
        ' In automatic mode a finished backup leads straight into the update run. This happens
        ' whether or not the backup succeeded.
        If automat = True Then
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Ukončena záloha dat.")
            BAktualizovat.PerformClick()
        End If
    End Sub

    Private Sub BZalDatabase_Click(sender As Object, e As EventArgs) Handles BZalDatabase.Click
        If automat = True Then
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena záloha dat.")
        End If
        Enabled = False
        ' A new instance is made per backup. Assigning it to the WithEvents field re-attaches the
        ' DejVysl handler.
        ZalohaPohoda = New ZALNOVIA.ZalohaPohoda
        progress.ShowIn(ProgressBarStyle.Marquee, "Záloha dat", "Účetní jednotka:" & Database, "", "")

        ZalohaPohoda.ZalohaPohoda(PathPohoda, Database, ServerName, NameAdmin, PassAdmin, NotMicrosoftPass, SkrytSQL)

    End Sub

    Private Sub NactiAdrSkl_DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String) Handles NactiAdrSkl.DejData
        ' The lists are emptied even when loading failed, so after an error both combos have no
        ' items.
        CBAdr.Items.Clear()
        CBSklad.Items.Clear()
        If chyba = "" Then
            DejAdrSkl(p2dAdr, p2dSkl)
        End If

        progress.Hide()
        Activate()

        If chyba = "" Then
            MessageBox.Show("Načtení dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(chyba, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Enabled = True

    End Sub

    Private Sub DejAdrSkl(p2dAdr As Object, p2dSkl As Object)
        ' The typed or selected texts are saved and written back after refilling. A value that is
        ' no longer in the new list is still kept as text.
        Dim sklad As String = CBSklad.Text
        Dim adresa As String = CBAdr.Text

        CBAdr.Items.Clear()
        CBSklad.Items.Clear()

        Dim idxP2D As Object
        ' Row 1 of each two-dimensional array holds the display names, and getLength(1) gives how
        ' many entries there are. Entries with empty names are skipped.
        If p2dAdr.getLength(1) > 0 Then
            For idxP2D = 0 To p2dAdr.getLength(1) - 1
                If Not p2dAdr(1, idxP2D) = "" Then
                    CBAdr.Items.Add(p2dAdr(1, idxP2D))
                End If
            Next
        End If

        If p2dSkl.getLength(1) > 0 Then
            For idxP2D = 0 To p2dSkl.getLength(1) - 1
                If Not p2dSkl(1, idxP2D) = "" Then
                    CBSklad.Items.Add(p2dSkl(1, idxP2D))
                End If
            Next
        End If

        CBSklad.Text = sklad
        CBAdr.Text = adresa

    End Sub
#End Region

#Region "Načtení souboru s daty"
    Private Sub TBVybSou_TextChanged(sender As Object, e As EventArgs) Handles TBVybSou.TextChanged
        ' This only enables the button; a missing file leaves it as it is.
        If Not TBVybSou.Text = "" AndAlso IO.File.Exists(TBVybSou.Text) Then
            LVybSou.Text = IO.Path.GetFileName(TBVybSou.Text)

            BLoadFile.Enabled = True
        End If
    End Sub

#End Region

#Region "Nastavení"
    ''' <summary>
    ''' Objednací název is exclusive with Kód, EAN and Název. Leave fires on every focus loss, even
    ''' with no change, so just tabbing through this field clears it.
    ''' </summary>
    Private Sub NUDKodZas_Leave(sender As Object, e As EventArgs) Handles NUDKodZas.Leave
        NUDObjNaz.Value = 0

    End Sub

    Private Sub NUDEANZas_Leave(sender As Object, e As EventArgs) Handles NUDEANZas.Leave
        NUDObjNaz.Value = 0
    End Sub

    Private Sub NUDNazZas_Leave(sender As Object, e As EventArgs) Handles NUDNazZas.Leave
        NUDObjNaz.Value = 0
        If NUDNazZas.Value > 0 Then
            ' A name match with duplicates would hit the wrong card, so this warning appears on
            ' every leave while the value is above zero.
            MessageBox.Show("Název pro vyhledávání používejte vždy pouze pokud jste si jisti, že neexistují duplicitní názvy a nelze použít kód nebo EAN!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub NUDObjNaz_Leave(sender As Object, e As EventArgs) Handles NUDObjNaz.Leave
        ' The reverse rule: leaving Objednací název zeroes all three other key columns.
        NUDKodZas.Value = 0
        NUDEANZas.Value = 0
        NUDNazZas.Value = 0

    End Sub
#End Region

    Private Sub BFirmy_Click(sender As Object, e As EventArgs) Handles BFirmy.Click
        Enabled = False
        CisFirmy.ShowIn()
        Enabled = True
        Activate()
    End Sub


    ''' <summary>
    ''' The last NUDCutRow rows are shown as cut off. With 10 rows and a value of 3, rows 0-6 are
    ''' white and rows 7-9 are PeachPuff. When the value is at least the row count, nothing is
    ''' repainted and the old colours remain.
    ''' </summary>
    Private Sub Nastav_orez()
        Dim idxR As Integer
        If GVData.Rows.Count > NUDCutRow.Value Then

            For idxR = 0 To GVData.Rows.Count - 1
                If idxR < (GVData.Rows.Count - NUDCutRow.Value) Then
                    GVData.Rows(idxR).DefaultCellStyle.BackColor = Color.White
                Else
                    GVData.Rows(idxR).DefaultCellStyle.BackColor = Color.PeachPuff
                End If
            Next
        End If
    End Sub

    Private Sub NUDCutRow_ValueChanged(sender As Object, e As EventArgs) Handles NUDCutRow.ValueChanged
        Nastav_orez()
    End Sub

    Private Sub Konec_cisFirmy() Handles CisFirmy.CloseForm
        Dim ObsF As New ObsluhaFirmy
        ObsF.nactiFirmy()
    End Sub

    Private Sub CBFirma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBFirma.SelectedIndexChanged
        Dim ObsFirFunk As New ZALNOVIA.CisFirmyFunkce()
        ' A company change reloads addresses and warehouses for its IC. They are kept in the
        ' fields that the warehouse and address pickers open with.
        Dim Ic_zak As String = ObsFirFunk.dejIcFirmy(CBFirma.Text)

        p2dAdresa = NactiAdrSkl.NactiAdresy(Ic_zak)
        p2dSklad = NactiAdrSkl.NactiSklady(Ic_zak)

        DejAdrSkl(p2dAdresa, p2dSklad)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NUDDph.ValueChanged
        ' A VAT column of zero disables the rate boxes.
        If NUDDph.Value < 1 Then
            TBDph0.Enabled = False
            TBDph1.Enabled = False
            TBDph2.Enabled = False
            TBDphHigh.Enabled = False
        Else
            TBDph0.Enabled = True
            TBDph1.Enabled = True
            TBDph2.Enabled = True
            TBDphHigh.Enabled = True
        End If
    End Sub

    Private Sub ChBZalozKarty_CheckedChanged(sender As Object, e As EventArgs) Handles ChBZalozKarty.CheckedChanged
        ' The selling price columns are used only when creating cards, so they are editable only
        ' then.
        If ChBZalozKarty.Checked Then
            NUDCelkem0DPHProdej.Enabled = True
            NUDCenaZaMjProdej.Enabled = True
            NUDCelkem1SnizProdej.Enabled = True
            NUDCelkem2SnizProdej.Enabled = True
            NUDCelkemPlneDPHProdej.Enabled = True
        Else
            NUDCelkem0DPHProdej.Enabled = False
            NUDCenaZaMjProdej.Enabled = False
            NUDCelkem1SnizProdej.Enabled = False
            NUDCelkem2SnizProdej.Enabled = False
            NUDCelkemPlneDPHProdej.Enabled = False
        End If
    End Sub

    Private Sub BVybSouSabl_Click(sender As Object, e As EventArgs) Handles BVybSouSabl.Click
        With OFD1
            If Not TBVybSouSabl.Text = "" Then
                ' The dialog opens in the folder of the previously chosen file.
                .InitialDirectory = IO.Path.GetDirectoryName(TBVybSouSabl.Text)
            End If
            If RBCsv.Checked = True Then
                .Filter = "CSV File|*.csv"
            ElseIf RBXml.Checked = True Then
                .Filter = "XML File|*.xml"
            Else
                .Filter = "Excel Office|*.xls;*.xlsx"
            End If
            ' The file name is cleared first, so a cancelled dialog leaves an empty path and the
            ' load button is disabled.
            .FileName = ""
            .ShowDialog()
            TBVybSouSabl.Text = .FileName
        End With

        If TBVybSouSabl.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
    End Sub

    Private Sub TBVybSouSabl_TextChanged(sender As Object, e As EventArgs) Handles TBVybSouSabl.TextChanged
        If Not TBVybSouSabl.Text = "" AndAlso IO.File.Exists(TBVybSouSabl.Text) Then
            BLoadFile.Enabled = True
        End If
    End Sub

    Private Sub BObrPath_Click(sender As Object, e As EventArgs) Handles BObrPath.Click
        With FBD
            ' On cancel SelectedPath keeps its preset value, so the text stays unchanged.
            If Not TBObrPath.Text = "" Then .SelectedPath = TBObrPath.Text
            .ShowDialog()
            TBObrPath.Text = .SelectedPath
        End With
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
