' Drives a file import from one form. Load reads an optional command-line template name for
' unattended mode, restores settings and the template, creates working folders, and fills the
' address and warehouse combos from the arrays that NactiAdrSkl returns for the selected company.
' BLoadFile_Click creates a new LoadFile and hands it the chosen path with a format code.
' LoadFile_dejData receives the parsed result, shows it in GVData and enables the next buttons.
' BZalDatabase_Click starts a ZalohaPohoda run whose DejVysl result enables BAktualizovat, and
' BAktualizovat_Click validates settings before calling ObsluhaZalozKarty or AktualizujKarty. The
' fields automat, p2dAdresa and p2dSklad are shared across these handlers, and several dialogs
' keep the form disabled until their close event.
Imports PJK
Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing.Color
Imports System.IO
Imports ZALNOVIA

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the address array last loaded for the selected company; it is handed to ViewAdresy and
    ''' DejAdrSkl. It is replaced on company change and by a NactiAdrSkl_DejData call whose error
    ''' text is empty.
    ''' </summary>
    Public p2dAdresa As Object
    ''' <summary>
    ''' Warehouse counterpart of p2dAdresa, handed to ViewSklady. It is replaced at the same points.
    ''' </summary>
    Dim p2dSklad As Object

    'Je vyžadováno Návrháři Windows Form.
    Private components As System.ComponentModel.IContainer


    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public property"
    ''' <summary>
    ''' These properties start as empty strings or False, and nothing in this form assigns them. The
    ''' form only reads them for the backup call, the address reload, messages and the choice of
    ''' automatic path.
    ''' </summary>
    Public Property Akce() As String = ""
    Public Property IcZak() As String = ""
    Public Property PassAdmin() As String = ""
    Public Property PassUziv() As String = ""
    Public Property EditSabl() As Boolean = False
    Public Property DatPlatnosti() As String = ""
    Public Property PlatNeomezovat() As Boolean = False
    Public Property SkrytSQL() As Boolean = False
    Public Property MultiLicence() As Boolean = False
    ''' <summary>
    ''' When True, LoadFile_dejData enables BAktualizovat at once and the unattended chain goes
    ''' straight to the update, skipping BZalDatabase.
    ''' </summary>
    Public Property BezZalohy() As Boolean = False
    Public Property PathPohoda() As String = ""
    Public Property ServerName() As String = ""
    Public Property Database() As String = ""
    Public Property NameAdmin() As String = ""
    Public Property NameUziv() As String = ""
    Public Property NotMicrosoftPass() As Boolean = False
#End Region 'Public property
#Region "Public"
    Public Property PoleIni() As Object
    Public Property PoleNast() As Object
#End Region 'Public
#Region "properties"
#Region "private"
    ''' <summary>
    ''' One progress window serves loading, backup and address reload. Each of those paths hides it
    ''' in its own result handler, not where it was shown.
    ''' </summary>
    Private progress As New Progress
    Private sablNast As New SablNast
    Private fileWork As New FileWork
    Private obslSablona As New ObsluhaSablona
#End Region 'private
    ''' <summary>
    ''' These are declared WithEvents so the Handles clauses below receive their events.
    ''' </summary>
    Private WithEvents NactiAdrSkl As New ZALNOVIA.NactiAdrSkl
    Private WithEvents Nastaveni As New ZALNOVIA.Nastaveni
    Private WithEvents SablNastRen As New SablRename
    Private WithEvents ViewSklady As New ZALNOVIA.ViewSklady
    Private WithEvents ViewAdresy As New ViewAdresa
    ''' <summary>
    ''' LoadFile and ZalohaPohoda start empty and get a new instance on each run. Assigning a
    ''' WithEvents field moves the Handles wiring to the new object.
    ''' </summary>
    Private WithEvents LoadFile As ZALNOVIA.LoadFile
    Private WithEvents ZalohaPohoda As ZALNOVIA.ZalohaPohoda
    Private WithEvents CisFirmy As New ZALNOVIA.CisFirmy
#End Region 'properties
    ''' <summary>
    ''' Set only from the command line. It turns on logging and the PerformClick chain, and it
    ''' suppresses the settings save on close and the backup success message.
    ''' </summary>
    Private automat As Boolean = False
    ''' <summary>
    ''' Template name taken from the command-line argument; used only in automatic mode.
    ''' </summary>
    Private sablona As String = ""
    ''' <summary>
    ''' Reset to False before each update and passed to ZalozKarty or Aktualizuj.
    ''' </summary>
    Private bDejZas As Boolean = False

#Region "form"
    Private Sub Hlavni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An argument qualifies when it contains "automat" in any letter case and a colon. The
        ' text after the first colon becomes the template name, so "/AUTOMAT:Denni" gives "Denni".
        ' If several arguments match, the last one wins.
        For Each argString As String In My.Application.CommandLineArgs
            If argString.ToLower.Contains("automat") AndAlso argString.Contains(":") Then
                sablona = argString.Substring(argString.IndexOf(":") + 1)
                automat = True
            End If
        Next
        LVybSou.Text = ""

        ' LoadNastOstatni here pairs with SaveNastOstatni in Hlavni_FormClosed.
        Dim obslNast As New ObsluhaNastaveni
        obslNast.NactiNast()
        obslNast.LoadNastOstatni()

        ' The combo list is filled before a template is loaded, so CBSablona.Text can be read
        ' below.
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
        Dim strSablona As String = String.Empty

        ' In automatic mode an empty string from LoadSablona counts as "not found". The form then
        ' closes before folders are created or any file is read. Manual mode loads whatever name
        ' CBSablona already shows.
        If automat Then
            strSablona = sablNast.LoadSablona("sablona", sablona)
            If strSablona.Equals(String.Empty) Then
                MessageBox.Show("Zadaná šablona nenalezena!!!" & vbNewLine & "Konec automatického spouštění.")
                Me.Close()
                Exit Sub
            Else
                CBSablona.Text = sablona
            End If
        Else
            strSablona = sablNast.LoadSablona("sablona", CBSablona.Text)
        End If

        ' The checks below read TBVybSou, TBVybSouSabl, TBOddel and CBKodovani after this call, so
        ' they see whatever values it puts there.
        obslSablona.RozdelRetezSablona(strSablona)

        ' The paths are relative, so the folders are created under the current working directory,
        ' the same directory the log file uses.
        If Not Directory.Exists("xml") Then Directory.CreateDirectory("xml")
        If Not Directory.Exists("xml\response") Then Directory.CreateDirectory("xml\response")
        If Not Directory.Exists("data") Then Directory.CreateDirectory("data")

        LPolozek.Text = "0"
        ' Defaults apply only when the template left the field empty: ";" as the separator and
        ' UTF-8 as the encoding.
        If TBOddel.Text = "" Then TBOddel.Text = ";"
        ' Loading is possible when either the picked file path or the template file path is
        ' filled.
        If TBVybSou.Text = "" And TBVybSouSabl.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
        If TBVybSou.Text <> "" Then OFD1.FileName = TBVybSou.Text
        If CBKodovani.Text = "" Then CBKodovani.Text = "UTF-8"

        ' Update stays off until data are loaded, and also until a backup succeeds unless
        ' BezZalohy is set.
        BAktualizovat.Enabled = False
        ' The grid is display-only with single full-row selection; data arrive only through
        ' LoadFile_dejData.
        With GVData
            .RowHeadersWidth = 15
            .RowTemplate.Height = 18
            .CellBorderStyle = DataGridViewCellBorderStyle.SunkenHorizontal
            .ColumnHeadersHeight = 20
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = White
            .GridColor = Black
            .ReadOnly = True
        End With
        Dim obsHelp As New Help
        obsHelp.VypisVolby()

        Dim cisFirma As New CisFirmyFunkce
        ' The company IC picked in CBFirma keys the synchronous address and warehouse lookup.
        ' DejAdrSkl then turns the arrays into combo items.
        Dim IcFirmy As String = cisFirma.dejIcFirmy(CBFirma.Text)

        p2dAdresa = Me.NactiAdrSkl.NactiAdresy(IcFirmy)
        p2dSklad = Me.NactiAdrSkl.NactiSklady(IcFirmy)
        Me.DejAdrSkl(p2dAdresa, p2dSklad)

        ' The unattended chain is load, then LoadFile_dejData, then either the backup or the
        ' update. PerformClick raises Click only when the button can be selected, so the chain stops
        ' here when neither file box holds a path.
        If Me.automat Then
            ' The log file is the product name plus ".log" in the current directory. Every
            ' automatic step appends a line to it.
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Program spuštěn.")
            Me.BLoadFile.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Settings are saved only in manual mode, so an unattended run leaves the stored settings as
    ''' they were.
    ''' </summary>
    Private Sub Hlavni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not Me.automat Then
            Dim obslNast As New ObsluhaNastaveni
            obslNast.SaveNastOstatni()
        End If
    End Sub
#End Region 'form
#Region "Nastaveni"
    ''' <summary>
    ''' Reloads settings after the Nastaveni dialog raises CloseForm, so this form picks up any
    ''' changes.
    ''' </summary>
    Private Sub Konec_nastaveni() Handles Nastaveni.CloseForm
        Dim obslNast As New ObsluhaNastaveni
        obslNast.NactiNast()
    End Sub


    ''' <summary>
    ''' The form is disabled around the dialog call, then re-enabled and reactivated when ShowIn
    ''' returns.
    ''' </summary>
    Private Sub BNastav_Click(sender As Object, e As EventArgs) Handles BNastav.Click
        Me.Enabled = False
        Me.Nastaveni.ShowIn(True, True, True)
        Me.Enabled = True
        Me.Activate()
    End Sub
#End Region 'Nastaveni
#Region "General"
    Private Sub BOk_Click(sender As Object, e As EventArgs) Handles BOk.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Opens the vendor web address through the shell's default handler.
    ''' </summary>
    Private Sub Logo_Click(sender As Object, e As EventArgs) Handles Logo.Click
        Process.Start("https://www.dodavatel.example/")
    End Sub
#End Region 'General
#Region "otevření souboru"
    ''' <summary>
    ''' The filter follows the format radio. RBXls and RBXlsAlter both fall to the Excel filter.
    ''' FileName is cleared before ShowDialog, so cancelling leaves it empty, which clears TBVybSou
    ''' and disables BLoadFile.
    ''' </summary>
    Private Sub BVybSou_Click(sender As Object, e As EventArgs) Handles BVybSou.Click
        With OFD1
            If TBVybSou.Text <> "" Then .InitialDirectory = Path.GetDirectoryName(TBVybSou.Text)
            If Me.RBCsv.Checked Then
                .Filter = "CSV File|*.csv"
            ElseIf Me.RBXml.Checked Then
                .Filter = "XML File|*.xml"
            Else
                .Filter = "Excel Office|*.xls;*.xlsx"
            End If
            .FileName = ""
            .ShowDialog()
            TBVybSou.Text = .FileName
            LVybSou.Text = .SafeFileName
        End With
        If TBVybSou.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Each option control is tied to exactly one format radio. The sheet name goes with RBXls, the
    ''' sheet number with RBXlsAlter, encoding and separator with RBCsv, and the repeat-element
    ''' fields with RBXml.
    ''' </summary>
    Private Sub RBFile_CheckedChanged(sender As Object, e As EventArgs) Handles RBXls.CheckedChanged, RBXml.CheckedChanged, RBCsv.CheckedChanged, RBXlsAlter.CheckedChanged
        TBList.Enabled = RBXls.Checked
        NUDPorList.Enabled = RBXlsAlter.Checked
        CBKodovani.Enabled = RBCsv.Checked
        TBOddel.Enabled = RBCsv.Checked
        TBElementRepeat.Visible = RBXml.Checked
        TBElementRepeatName.Visible = RBXml.Checked
        LRepeatEl.Visible = RBXml.Checked
        LRepeatElName.Visible = RBXml.Checked
    End Sub


    ''' <summary>
    ''' Estimates a column width at 7 px per character, with the header padded by 3 characters. For
    ''' header "3 Cena" (6 chars) wCol is 63, and value "125" gives 21, which is raised to 70 and
    ''' kept because 70 ≥ 63. A 40-char value gives 280 and stays, while a 50-char value gives 350
    ''' and is set to 200.
    ''' </summary>
    Private Function GetWidth(ByVal nazCol As String, ByVal txt As String) As Integer
        Dim w As Integer = 0
        Dim wCol As Integer = 0
        If Not IsNothing(nazCol) Then
            wCol = (nazCol.Length + 3) * 7
        End If
        If Not IsNothing(txt) Then
            w = txt.Length * 7
        End If
        If w < 50 Then w = 70
        If w < wCol Then w = wCol
        If w > 300 Then w = 200
        Return w
    End Function


    ''' <summary>
    ''' Receives the loader's result. p2d is a (column,row) array with headers in row 0. pocRow and
    ''' pocCol are the last data row and last column index. table, when not Nothing, is used
    ''' directly.
    ''' </summary>
    Private Sub LoadFile_dejData(ByVal p2d As Object, ByVal pocRow As Integer, ByVal pocCol As Integer, ByVal ok As Boolean, ByVal table As DataTable, ByVal head As List(Of String)) Handles LoadFile.DejData
        ' The progress window is hidden first so the message window below is not covered.
        Me.progress.Hide()

        ' A bound grid is unbound; an unbound grid has its rows and columns cleared. Either way
        ' the old data are gone before the new data are shown.
        If Not IsNothing(Me.GVData.DataSource) Then
            Me.GVData.DataSource = Nothing
            Me.GVData.Refresh()
        Else
            Me.GVData.Rows.Clear()
            Me.GVData.Columns.Clear()
        End If

        ' When ok is False the grid stays empty and the buttons are unchanged. The form is still
        ' re-enabled, and the automatic chain below still runs.
        If ok Then
            Dim mess As New ZALNOVIA.MessagePJ
            Me.Activate()
            mess.Show()
            mess.MessagePJ("Načteno " & pocRow & " řádků, " & pocCol & " sloupců. Zpracovávám ...", "Zpracování dat")

            ' With no DataTable from the loader, one is built from p2d. Columns 0..pocCol are
            ' inclusive, so pocCol 2 gives three columns. Each name is prefixed with its 1-based
            ' number, so header "Kod" in column 0 becomes "1 Kod", and duplicate headers stay
            ' distinct as DataTable requires.
            If IsNothing(table) Then
                Dim dtb As New DataTable

                If p2d.length Then
                    For a1 = 0 To pocCol
                        dtb.Columns.Add(a1 + 1 & " " & p2d(a1, 0))
                    Next
                    For r As Integer = 1 To pocRow
                        dtb.Rows.Add()
                        ' Above 1000 rows the counter updates only on every 100th row, so 2500
                        ' rows give 25 updates instead of 2500.
                        If pocRow > 1000 Then
                            If r Mod 100 = 0 Then
                                mess.Pocet(r.ToString)
                            End If
                        Else
                            mess.Pocet(r.ToString)
                        End If
                        For c = 0 To pocCol
                            ' Data start at p2d row 1 because row 0 holds the headers. Each value
                            ' goes into the row just added.
                            dtb.Rows(dtb.Rows.Count - 1).Item(c) = p2d(c, r)
                        Next
                    Next

                    table = dtb
                End If
            End If
            Me.GVData.DataSource = table

            ' The count shown in LPolozek is the grid's row count, not the count the loader
            ' reported.
            pocRow = Me.GVData.Rows.Count

            ' Each width comes from the column name and the first row's value through GetWidth.
            For a2 = 0 To Me.GVData.Columns.Count - 1
                Me.GVData.Columns(a2).Width = Me.GetWidth(Me.GVData.Columns(a2).Name, Me.GVData.Rows(0).Cells(a2).Value.ToString)
            Next
            ' Runs after binding so the highlight of trailing rows applies to the new rows.
            Nastav_orez()
            mess.Close()
            ' BZalDatabase is enabled in both branches. BAktualizovat is enabled here only with
            ' BezZalohy; otherwise ZalohaPohoda_DejVysl enables it after a successful backup.
            If BezZalohy Then
                BZalDatabase.Enabled = True
                BAktualizovat.Enabled = True
            Else
                BZalDatabase.Enabled = True
            End If
            LPolozek.Text = pocRow
        End If

        Me.Enabled = True
        Me.Activate()

        If Me.automat Then
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Ukončeno načítání dat.")

            ' Continues the unattended chain: straight to the update with BezZalohy, otherwise to
            ' the backup, whose result handler then clicks the update.
            If Me.BezZalohy Then
                BAktualizovat.PerformClick()
            Else
                Me.BZalDatabase.PerformClick()
            End If

        End If
    End Sub


    Private Sub BLoadFile_Click(sender As Object, e As EventArgs) Handles BLoadFile.Click
        Dim chyba As String = ""
        Dim kontrNast As New KontrNastaveni

        ' A new loader is made for each click, taking the file label text and the grid. The
        ' WithEvents field rewires LoadFile_dejData to it.
        Me.LoadFile = New ZALNOVIA.LoadFile(LVybSou.Text, Me.GVData)
        If automat Then
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájeno načítání dat.")
        End If
        LPolozek.Text = "0"
        ' KontrNastavData is called with 0 here, 1 in BAktualizovat_Click and 2 in
        ' BAktAdrSkl_Click. On False it fills chyba, which is shown and nothing is loaded.
        If kontrNast.KontrNastavData(chyba, 0) Then
            Dim cesta As String = TBVybSou.Text
            ' A template file path, when present, overrides the picked file.
            If Not TBVybSouSabl.Text.Equals("") Then
                cesta = TBVybSouSabl.Text
            End If
            ' The format codes passed to NactiFile are 1 for RBXls with the sheet name, 2 for
            ' RBXlsAlter with NUDPorList, 3 for CSV with separator and encoding, and 4 for XML
            ' with the repeat-element fields. The form is disabled only when a load actually
            ' starts, and LoadFile_dejData re-enables it.
            If Me.RBXls.Checked Then
                ' The extension is lower-cased, so ".XLSX" is accepted. On a mismatch only a
                ' message appears and NactiFile is not called.
                If Path.GetExtension(cesta).ToLower = ".xls" Or Path.GetExtension(cesta).ToLower = ".xlsx" Then
                    Me.Enabled = False
                    Me.progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.")
                    Me.LoadFile.NactiFile(1, cesta, TBList.Text, NUDOdRow.Value, TBOddel.Text, "UTF-8", 0)
                Else
                    MessageBox.Show("Není vybrán .xls nebo .xlsx soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            If Me.RBXlsAlter.Checked Then
                If Path.GetExtension(cesta).ToLower = ".xls" Or Path.GetExtension(cesta).ToLower = ".xlsx" Then
                    Me.Enabled = False
                    Me.progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.")
                    Me.LoadFile.NactiFile(2, cesta, TBList.Text, NUDOdRow.Value, TBOddel.Text, "UTF-8", NUDPorList.Value)
                Else
                    MessageBox.Show("Není vybrán .xls nebo .xlsx soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            If Me.RBCsv.Checked Then
                If Path.GetExtension(cesta).ToLower = ".csv" Then
                    Me.Enabled = False
                    Me.progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.")
                    Me.LoadFile.NactiFile(3, cesta, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text, 0)
                Else
                    MessageBox.Show("Není vybrán .csv soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            If Me.RBXml.Checked Then
                If Path.GetExtension(cesta).ToLower = ".xml" Then
                    Me.Enabled = False
                    Me.progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.")
                    Me.LoadFile.NactiFile(4, cesta, TBList.Text, NUDOdRow.Value, TBOddel.Text, "UTF-8", 0, "", TBElementRepeat.Text, TBElementRepeatName.Text)
                Else
                    MessageBox.Show("Není vybrán .xml soubor", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            MessageBox.Show(chyba, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region 'otevření souboru
#Region "Šablona"
    ''' <summary>
    ''' Saves the template text gathered from the controls under the typed name, then rebuilds the
    ''' combo list so a new name appears.
    ''' </summary>
    Private Sub BSaveImp_Click(sender As Object, e As EventArgs) Handles BSaveImp.Click
        If CBSablona.Text <> "" Then
            sablNast.SaveSablona("sablona", CBSablona.Text, "", obslSablona.DejRetezSablona("sablona"))

            CBSablona.Items.Clear()
            obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
        Else
            MessageBox.Show("Není zadán název šablony - nelze uložit.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region 'Šablona

    ''' <summary>
    ''' An unattended run reaches this handler either from LoadFile_dejData with BezZalohy set or
    ''' from ZalohaPohoda_DejVysl.
    ''' </summary>
    Private Sub BAktualizovat_Click(sender As Object, e As EventArgs) Handles BAktualizovat.Click
        If automat = True Then
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena odesílání dat.")
        End If

        bDejZas = False
        Dim ZprCh As String = ""
        Dim KontrNast As New KontrNastaveni
        If KontrNast.KontrNastavData(ZprCh, 1) Then
            'zkontroluji zda není zadána cesta pro obrázky, ale neexistuje
            Dim OK As Boolean = True
            ' The picture folder is checked only when a path is given and NUDObr is above 0. An
            ' empty path or a NUDObr of 0 skips the check.
            If Not TBObrPath.Text.Equals(String.Empty) And NUDObr.Value > 0 Then

                If Not IO.Directory.Exists(TBObrPath.Text) Then OK = False
            End If

            If OK Then
                ' ChBZalozKarty chooses between the ObsluhaZalozKarty path and the AktualizujKarty
                ' path.
                If ChBZalozKarty.Checked Then
                    'založení karet
                    Dim zprCh2 As String = ""
                    ' Each later check overwrites zprCh2, so when several fail only the last
                    ' failing one is shown, with the CBSklad message taking priority.
                    If NUDKodZas.Value = 0 And NUDEANZas.Value = 0 And NUDNazZas.Value = 0 Then zprCh2 = "Pro zakládání karet, musí být vybrán alespoň jeden sloupec definující - ""Kód"",""EAN"" nebo ""Název"""
                    If TBCenSkp.Text = "" Then zprCh2 = "Pokud chcete zakládat karty, musí být zadána cenová skupina existující v dané účetní jednotce."
                    If CBSklad.Text = "" Then zprCh2 = "Pokud chcete zakládat karty, musí být vybrán sklad."

                    If Not zprCh2 = "" Then
                        MessageBox.Show(zprCh2, "Chyba",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Dim obslZalKarty As New ObsluhaZalozKarty
                        If automat = True Then
                            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájeno zakládání karet.")
                        End If
                        obslZalKarty.ZalozKarty(automat, bDejZas)
                    End If
                Else
                    'Aktualizace karet

                    If NUDKodZas.Value > 0 Or NUDEANZas.Value > 0 Or NUDNazZas.Value > 0 Or NUDObjNaz.Value > 0 Then
                        ' This path accepts NUDObjNaz as the only key column, which the
                        ' ChBZalozKarty path does not.
                        Dim ObslAktKarty As New AktualizujKarty
                        If automat = True Then
                            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena aktualizace karet.")
                        End If
                        ObslAktKarty.Aktualizuj(automat, bDejZas)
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
    ''' The template reloads both on list selection and on leaving the combo, so a typed name also
    ''' loads.
    ''' </summary>
    Private Sub CBSablona_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBSablona.SelectedIndexChanged
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
    End Sub

    Private Sub CBSablona_Leave(sender As Object, e As EventArgs) Handles CBSablona.Leave
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
    End Sub

    ''' <summary>
    ''' The form stays disabled until SablNastRen raises CloseForm, which JenKonecRename handles.
    ''' </summary>
    Private Sub BRenameSabl_Click(sender As Object, e As EventArgs) Handles BRenameSabl.Click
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

    ''' <summary>
    ''' Applies the template under the new name, then refills the list that was cleared.
    ''' </summary>
    Private Sub KonecRename(ByVal newName As String) Handles SablNastRen.CloseFormOk
        CBSablona.Items.Clear()
        CBSablona.Text = newName
        obslSablona.RozdelRetezSablona(sablNast.LoadSablona("sablona", CBSablona.Text))
        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
    End Sub

    ''' <summary>
    ''' Deletes the named template, clears the controls through ClearSabl(True) and refills the
    ''' list.
    ''' </summary>
    Private Sub BDelSabl_Click(sender As Object, e As EventArgs) Handles BDelSabl.Click
        sablNast.DelSabl("sablona", CBSablona.Text)
        CBSablona.Items.Clear()

        obslSablona.ClearSabl(True)

        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
    End Sub

    ''' <summary>
    ''' Starts an asynchronous reload whose result arrives in NactiAdrSkl_DejData. That handler
    ''' hides the progress window and re-enables the form.
    ''' </summary>
    Private Sub BAktAdrSkl_Click(sender As Object, e As EventArgs) Handles BAktAdrSkl.Click
        Dim KontrNast As New KontrNastaveni

        Dim ZprCh As String = ""

        If KontrNast.KontrNastavData(ZprCh, 2) Then
            'Existuje nastavení serveru a databáze

            Enabled = False
            progress.ShowIn(ProgressBarStyle.Marquee, "Načtení dat", "Načtení adres, skladů, středisek a zakázek.", "", "")
            ' IcZak and Database are the defaults. A stored company record "IC;DB" overrides each
            ' part that is non-empty, so ";DBX" keeps IcZak and uses "DBX".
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

    ''' <summary>
    ''' An empty result leaves the current text unchanged.
    ''' </summary>
    Private Sub DejSkladOk(sklad As String) Handles ViewSklady.CloseFormOk
        If Not sklad = "" Then
            CBSklad.Text = sklad
        End If
    End Sub

    Private Sub DejAdresuOk(adresa As String) Handles ViewAdresy.CloseFormOk
        If Not adresa = "" Then
            CBAdr.Text = adresa
        End If
    End Sub

    ''' <summary>
    ''' The form stays disabled until ViewSklady raises CloseForm; a chosen value arrives separately
    ''' through DejSkladOk.
    ''' </summary>
    Private Sub BSklad_Click(sender As Object, e As EventArgs) Handles BSklad.Click
        Enabled = False
        ViewSklady.ShowIn(p2dSklad)
    End Sub

    Private Sub BAdresa_Click(sender As Object, e As EventArgs) Handles BAdresa.Click
        Enabled = False
        ViewAdresy.ShowIn(p2dAdresa)
    End Sub

    ''' <summary>
    ''' Centres the form in its parent's client area, or in the screen's working area when there is
    ''' no parent. With a working area 1920 wide at Left 0 and a form 800 wide, posX is 560; integer
    ''' division drops odd pixels.
    ''' </summary>
    Private Sub Hlavni_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim oblast As Rectangle
        If Parent IsNot Nothing Then
            oblast = Parent.RectangleToScreen(Parent.ClientRectangle)
        Else
            oblast = Screen.FromPoint(Location).WorkingArea
        End If
        Dim posX As Integer = oblast.Left + (oblast.Width - Width) \ 2
        Dim posY As Integer = oblast.Top + (oblast.Height - Height) \ 2
        Location = New Point(posX, posY)
    End Sub

    ''' <summary>
    ''' On failure no message appears and BAktualizovat is left as it was. In the unattended chain
    ''' it is still disabled from Load, so the PerformClick below raises nothing.
    ''' </summary>
    Private Sub ZalohaPohoda_DejVysl(ok As Boolean) Handles ZalohaPohoda.DejVysl
        If ok Then
            BAktualizovat.Enabled = True
            If Not automat = True Then MessageBox.Show("Záloha účetní jednotky " & Database & " dokončena.", "Info",
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        progress.Hide()
        Activate()
        Enabled = True
        If automat = True Then
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Ukončena záloha dat.")
            BAktualizovat.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A new ZalohaPohoda is created each time, which moves the DejVysl handler to it. The form
    ''' stays disabled until ZalohaPohoda_DejVysl.
    ''' </summary>
    Private Sub BZalDatabase_Click(sender As Object, e As EventArgs) Handles BZalDatabase.Click
        If automat = True Then
            fileWork.WriteToLog(IO.Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájena záloha dat.")
        End If
        Enabled = False
        ZalohaPohoda = New ZALNOVIA.ZalohaPohoda
        progress.ShowIn(ProgressBarStyle.Marquee, "Záloha dat", "Účetní jednotka:" & Database, "", "")

        ZalohaPohoda.ZalohaPohoda(PathPohoda, Database, ServerName, NameAdmin, PassAdmin, NotMicrosoftPass, SkrytSQL)

    End Sub

    ''' <summary>
    ''' The combo lists are cleared even on error, so after a failed reload they stay empty while
    ''' p2dAdresa and p2dSklad keep their old arrays.
    ''' </summary>
    Private Sub NactiAdrSkl_DejData(p2dAdr As Object, p2dSkl As Object, p2dCle As Object, chyba As String) Handles NactiAdrSkl.DejData
        CBAdr.Items.Clear()
        CBSklad.Items.Clear()
        If chyba = "" Then
            p2dAdresa = p2dAdr
            p2dSklad = p2dSkl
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

    ''' <summary>
    ''' The current texts are saved before the items are cleared and restored afterwards, so the
    ''' typed or selected choice survives the refill.
    ''' </summary>
    Private Sub DejAdrSkl(p2dAdr As Object, p2dSkl As Object)
        Dim sklad As String = CBSklad.Text
        Dim adresa As String = CBAdr.Text

        CBAdr.Items.Clear()
        CBSklad.Items.Clear()

        Dim idxP2D As Integer
        ' Column 1 of each two-dimensional array holds the display names, and getLength(1) gives
        ' how many entries there are. Entries with empty names are skipped.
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
    ''' <summary>
    ''' This only enables loading when the typed path exists; it never disables BLoadFile.
    ''' </summary>
    Private Sub TBVybSou_TextChanged(sender As Object, e As EventArgs) Handles TBVybSou.TextChanged
        If Not TBVybSou.Text = "" AndAlso IO.File.Exists(TBVybSou.Text) Then
            LVybSou.Text = IO.Path.GetFileName(TBVybSou.Text)

            BLoadFile.Enabled = True
        End If
    End Sub

#End Region

#Region "Nastavení"
    ''' <summary>
    ''' NUDObjNaz is mutually exclusive with the code, EAN and name columns. Leaving any of those
    ''' three resets NUDObjNaz to 0, and leaving NUDObjNaz resets all three, whatever values they
    ''' hold.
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
            MessageBox.Show("Název pro vyhledávání používejte vždy pouze pokud jste si jisti, že neexistují duplicitní názvy a nelze použít kód nebo EAN!", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub NUDObjNaz_Leave(sender As Object, e As EventArgs) Handles NUDObjNaz.Leave
        NUDKodZas.Value = 0
        NUDEANZas.Value = 0
        NUDNazZas.Value = 0

    End Sub
#End Region

    ''' <summary>
    ''' The form is disabled while CisFirmy.ShowIn runs, then re-enabled and reactivated when the
    ''' call returns.
    ''' </summary>
    Private Sub BFirmy_Click(sender As Object, e As EventArgs) Handles BFirmy.Click
        Enabled = False
        CisFirmy.ShowIn()
        Enabled = True
        Activate()
    End Sub


    ''' <summary>
    ''' Marks the last NUDCutRow rows in PeachPuff and the rest in white. With 10 rows and a value
    ''' of 3, rows 0–6 are white and rows 7–9 are marked. When the grid has no more rows than the
    ''' value, no colours are changed.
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

    ''' <summary>
    ''' Reloads the company list after the CisFirmy dialog closes.
    ''' </summary>
    Private Sub Konec_cisFirmy() Handles CisFirmy.CloseForm
        Dim ObsF As New ObsluhaFirmy
        ObsF.nactiFirmy()
    End Sub

    ''' <summary>
    ''' Unlike BAktAdrSkl_Click, this lookup returns the arrays directly, so the combos refill at
    ''' once with no progress window.
    ''' </summary>
    Private Sub CBFirma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBFirma.SelectedIndexChanged
        Dim ObsFirFunk As New ZALNOVIA.CisFirmyFunkce()
        Dim Ic_zak As String = ObsFirFunk.dejIcFirmy(CBFirma.Text)

        p2dAdresa = NactiAdrSkl.NactiAdresy(Ic_zak)
        p2dSklad = NactiAdrSkl.NactiSklady(Ic_zak)

        DejAdrSkl(p2dAdresa, p2dSklad)
    End Sub

    ''' <summary>
    ''' The four DPH text boxes are usable only when NUDDph is 1 or more.
    ''' </summary>
    Private Sub NUDDph_ValueChanged(sender As Object, e As EventArgs) Handles NUDDph.ValueChanged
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

    ''' <summary>
    ''' The selling-price column selectors are enabled only while ChBZalozKarty is checked.
    ''' </summary>
    Private Sub ChBZalozKarty_CheckedChanged(sender As Object, e As EventArgs) Handles ChBZalozKarty.CheckedChanged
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

    ''' <summary>
    ''' Works like BVybSou_Click for the template path. Cancelling clears TBVybSouSabl and disables
    ''' BLoadFile, even when TBVybSou still holds a path.
    ''' </summary>
    Private Sub BVybSouSabl_Click(sender As Object, e As EventArgs) Handles BVybSouSabl.Click
        With OFD1
            If Not TBVybSouSabl.Text = "" Then
                .InitialDirectory = IO.Path.GetDirectoryName(TBVybSouSabl.Text)
            End If
            If RBCsv.Checked = True Then
                .Filter = "CSV File|*.csv"
            ElseIf RBXml.Checked = True Then
                .Filter = "XML File|*.xml"
            Else
                .Filter = "Excel Office|*.xls;*.xlsx"
            End If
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

    ''' <summary>
    ''' Cancelling writes back the preset path, so the text box keeps its value.
    ''' </summary>
    Private Sub BObrPath_Click(sender As Object, e As EventArgs) Handles BObrPath.Click
        With FBD
            If Not TBObrPath.Text = "" Then .SelectedPath = TBObrPath.Text
            .ShowDialog()
            TBObrPath.Text = .SelectedPath
        End With
    End Sub

    ''' <summary>
    ''' Disposes the designer components, and the Finally block ensures the base form is disposed
    ''' even if that throws.
    ''' </summary>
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
