Imports System.Collections.Generic
Imports System.Data
Imports System.Drawing.Color
Imports System.IO
Imports ZALNOVIA

Partial Public Class Hlavni
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public property"
    Public Overloads Property Akce() As String = ""
    Public Overloads Property IcZak() As String = ""
    Public Overloads Property PassAdmin() As String = ""
    Public Overloads Property PassUziv() As String = ""
    Public Overloads Property EditSabl() As Boolean = False
    Public Overloads Property DatPlatnosti() As String = ""
    Public Overloads Property PlatNeomezovat() As Boolean = False
    Public Overloads Property SkrytSQL() As Boolean = False
    Public Overloads Property MultiLicence() As Boolean = False
    Public Overloads Property BezZalohy() As Boolean = False
    Public Overloads Property PathPohoda() As String = ""
    Public Overloads Property ServerName() As String = ""
    Public Overloads Property Database() As String = ""
    Public Overloads Property NameAdmin() As String = ""
    Public Overloads Property NameUziv() As String = ""
    Public Overloads Property NotMicrosoftPass() As Boolean = False
#End Region 'Public property
#Region "Public"
    Public Overloads Property [PoleIni]() As Object
    Public Overloads Property [PoleNast]() As Object
#End Region 'Public
#Region "properties"
#Region "private"
    Private [progress] As New Progress
    Private [sablNast] As New SablNast
    Private [fileWork] As New FileWork
    Private [obslSablona] As New ObsluhaSablona
#End Region 'private
    Private WithEvents NactiAdrSkl As New ZALNOVIA.NactiAdrSkl
    Private WithEvents Nastaveni As New ZALNOVIA.Nastaveni
    Private WithEvents SablNastRen As New SablRename
    Private WithEvents ViewSklady As New ZALNOVIA.ViewSklady
    Private WithEvents ViewAdresy As New ViewAdresa
    Private WithEvents LoadFile As ZALNOVIA.LoadFile
    Private WithEvents ZalohaPohoda As ZALNOVIA.ZalohaPohoda
    Private WithEvents CisFirmy As New ZALNOVIA.CisFirmy
#End Region 'properties
    Private automat As Boolean = False
    Private sablona As String = ""
    Private bDajZas As Boolean = False
    Private messPJ As New MessagePJ

#Region "form"
    Private Sub Hlavni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each argString As String In My.Application.CommandLineArgs
            ' The template name is everything after the first colon, e.g. "/automat:Cenik" gives
            ' "Cenik". If several arguments match, the last one wins.
            If argString.ToLower.Contains("automat") AndAlso argString.Contains(":") Then
                sablona = argString.Substring(argString.IndexOf(":") + 1)
                automat = True
            End If
        Next
        LVybSou.Text = ""

        Dim obslNast As New ObsluhaNastaveni
        obslNast.NactiNast()
        obslNast.LoadNastOstatni()

        obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
        Dim strSablona As String = String.Empty

        ' In manual mode the template named in the combo box is loaded. It may be empty and is
        ' parsed anyway.
        If automat Then
            strSablona = sablNast.LoadSablona("sablona", sablona)
            ' Exit Sub matters here because Close does not stop the rest of Load from running.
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

        obslSablona.RozdelRetezSablona(strSablona)

        ' These paths are relative, so they resolve against the current working directory.
        If Not Directory.Exists("xml") Then Directory.CreateDirectory("xml")
        If Not Directory.Exists("xml\response") Then Directory.CreateDirectory("xml\response")
        If Not Directory.Exists("data") Then Directory.CreateDirectory("data")

        LPolozek.Text = "0"
        ' Default values apply when the template did not set them.
        If TBOddel.Text = "" Then TBOddel.Text = ";"
        If TBVybSou.Text = "" Then
            BLoadFile.Enabled = False
        Else
            BLoadFile.Enabled = True
        End If
        If TBVybSou.Text <> "" Then OFD1.FileName = TBVybSou.Text
        If CBKodovani.Text = "" Then CBKodovani.Text = "UTF-8"

        BAktualizovat.Enabled = False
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
        Dim IcFirmy As String = cisFirma.dejIcFirmy(CBFirma.Text)

        p2dAdresa = Me.NactiAdrSkl.NactiAdresy(IcFirmy)
        p2dSklad = Me.NactiAdrSkl.NactiSklady(IcFirmy)
        Me.DejAdrSkl(p2dAdresa, p2dSklad)

        ' The unattended chain is load, then LoadFile_dejData, then either the backup or the
        ' update. PerformClick raises Click only when the button can be selected, so an empty file
        ' path stops the chain here.
        If Me.automat Then
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Program spuštěn.")
            Me.BLoadFile.PerformClick()
        End If
    End Sub


    Private Sub Hlavni_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Unattended runs leave the saved settings untouched, so the template values they loaded
        ' do not overwrite the user's choices.
        If Not Me.automat Then
            Dim obslNast As New ObsluhaNastaveni
            obslNast.SaveNastOstatni()
        End If
    End Sub
#End Region 'form
#Region "Nastaveni"
    Private Sub Konec_nastaveni() Handles Nastaveni.CloseForm
        Dim obslNast As New ObsluhaNastaveni
        obslNast.NactiNast()
    End Sub


    Private Sub BNastav_Click(sender As Object, e As EventArgs) Handles BNastav.Click
        ' The form stays disabled until ShowIn returns.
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


    Private Sub Logo_Click(sender As Object, e As EventArgs) Handles Logo.Click
        Process.Start("https://www.dodavatel.example/")
    End Sub
#End Region 'General
#Region "otevření souboru"
    Private Sub BVybSou_Click(sender As Object, e As EventArgs) Handles BVybSou.Click
        With OFD1
            ' The dialog opens in the folder of the current file.
            If TBVybSou.Text <> "" Then .InitialDirectory = Path.GetDirectoryName(TBVybSou.Text)
            If Me.RBCsv.Checked Then
                .Filter = "CSV File|*.csv"
            ElseIf Me.RBXml.Checked Then
                .Filter = "XML File|*.xml"
            Else
                .Filter = "Excel Office|*.xls;*.xlsx"
            End If
            ' FileName is reset so that a cancelled dialog leaves an empty path. That empty path
            ' disables loading below.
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
    ''' One handler serves all four format buttons. Each option is tied to exactly one format.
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
    ''' Estimates 7 px per character, with the header padded by 3 characters. Example: header "3
    ''' Cena" gives (6+3)*7 = 63 and text "12.5" gives 28, which is raised to 70, so the width is
    ''' 70.
    ''' </summary>
    Private Function GetWidth(ByVal nazCol As String, ByVal txt As String) As Integer
        Dim w As Integer = 0
        Dim wCol As Integer = 0
        If Not IsNothing(nazCol) Then
            wCol = (nazCol.Length + 3) * 7
        End If
        If Not IsNothing(txt) Then
            w = txt.ToString.Length * 7
        End If
        If w < 50 Then w = 70
        If w < wCol Then w = wCol
        ' Widths over 300 drop to 200, while widths from 200 to 300 are kept. The cap also applies
        ' to header-based widths.
        If w > 300 Then w = 200
        Return w
    End Function


    ''' <summary>
    ''' The data comes either as a ready DataTable or as a 2D array, which is converted here.
    ''' </summary>
    Private Sub LoadFile_dejData(ByVal p2d As Object, ByVal pocRow As Integer, ByVal pocCol As Integer, ByVal [ok] As Boolean, ByVal table As DataTable, ByVal head As List(Of String)) Handles LoadFile.DejData
        Me.progress.Hide()

        ' Rows.Clear throws on a data-bound grid, so a bound grid is cleared by dropping its
        ' DataSource instead.
        If Not IsNothing(Me.GVData.DataSource) Then
            Me.GVData.DataSource = Nothing
            Me.GVData.Refresh()
        Else
            Me.GVData.Rows.Clear()
            Me.GVData.Columns.Clear()
        End If

        If ok Then
            Dim itmN As New ListViewItem

            Dim mess As New ZALNOVIA.MessagePJ
            Me.Activate()
            mess.Show()
            mess.MessagePJ("Načteno " & pocRow & " řádků, " & pocCol & " sloupců. Zpracovávám ...", "Zpracování dat")

            If IsNothing(table) Then
                Dim dtb As New DataTable

                ' p2d is a 2D array indexed (column, row); row 0 holds the headers and rows 1 to
                ' pocRow hold the data.
                If p2d.length Then
                    ' pocCol and pocRow are last indices, not counts, so both loops include them.
                    ' Column names get the 1-based position as a prefix, so equal headers still
                    ' give distinct names, e.g. "1 Kod", "2 Kod".
                    For a1 = 0 To pocCol
                        dtb.Columns.Add(a1 + 1 & " " & p2d(a1, 0))
                    Next
                    For r = 1 To pocRow
                        dtb.Rows.Add()
                        ' For more than 1000 rows the counter is refreshed only every 100 rows to
                        ' limit UI updates.
                        If pocRow > 1000 Then
                            If r Mod 100 = 0 Then
                                mess.Pocet(r.ToString)
                            End If
                        Else
                            mess.Pocet(r.ToString)
                        End If
                        For c = 0 To pocCol
                            dtb.Rows(dtb.Rows.Count - 1).Item(c) = p2d(c, r)
                        Next
                    Next

                    table = dtb
                End If
            End If
            Me.GVData.DataSource = table

            pocRow = Me.GVData.Rows.Count

            For a2 = 0 To Me.GVData.Columns.Count - 1
                ' This needs at least one row, because the first row's values size each column.
                Me.GVData.Columns(a2).Width = Me.GetWidth(Me.GVData.Columns(a2).Name, Me.GVData.Rows(0).Cells(a2).Value.ToString)
            Next
            Nastav_orez()
            mess.Close()
            ' The backup is always offered. The update is enabled here only when backups are
            ' skipped.
            If BezZalohy Then
                BZalDatabase.Enabled = True
                BAktualizovat.Enabled = True
            Else
                BZalDatabase.Enabled = True
            End If
            LPolozek.Text = pocRow
        End If

        ' This re-enables the form disabled before loading. It runs even when loading failed.
        Me.Enabled = True
        Me.Activate()

        ' This continues the unattended chain on the same rules as the buttons. PerformClick does
        ' nothing if the target button is disabled.
        If Me.automat Then
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Ukončeno načítání dat.")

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

        ' A new instance per load rewires the WithEvents handlers to it.
        Me.LoadFile = New ZALNOVIA.LoadFile(LVybSou.Text, Me.GVData)
        If automat Then
            fileWork.WriteToLog(Directory.GetCurrentDirectory & "\" & Application.ProductName & ".log", "Zahájeno načítání dat.")
        End If
        LPolozek.Text = "0"
        If kontrNast.KontrNastavData(chyba, 0) Then
            Dim cesta As String = TBVybSou.Text
            ' A file path from the template takes precedence over the file picked in the dialog.
            If Not TBVybSouSabl.Text.Equals("") Then
                cesta = TBVybSouSabl.Text
            End If
            ' The radio buttons are exclusive, so at most one of these branches runs.
            If Me.RBXls.Checked Then
                ' The extension check is case-insensitive, so ".XLSX" is accepted.
                If Path.GetExtension(cesta).ToLower = ".xls" Or Path.GetExtension(cesta).ToLower = ".xlsx" Then
                    Me.Enabled = False
                    Me.progress.ShowIn(ProgressBarStyle.Marquee, "Načítání dat", "Načítám data ze zadaného souboru.")
                    ' The mode numbers 1 to 4 match the Excel, alternative Excel, CSV and XML
                    ' choices. Only CSV passes the chosen encoding, and only the alternative Excel
                    ' mode passes the sheet number.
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
                    Me.LoadFile.NactiFile(3, cesta, TBList.Text, NUDOdRow.Value, TBOddel.Text, CBKodovani.Text(), 0)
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
    Private Sub BSaveImp_Click(sender As Object, e As EventArgs) Handles BSaveImp.Click
        If CBSablona.Text <> "" Then
            sablNast.SaveSablona("sablona", CBSablona.Text, "", obslSablona.DejRetezSablona("sablona"))

            ' The combo box is cleared first so that the refill starts from an empty list.
            CBSablona.Items.Clear()
            obslSablona.NaplnCBSabl(sablNast.DejSeznamSablon("sablona"))
        Else
            MessageBox.Show("Není zadán název šablony - nelze uložit.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
#End Region 'Šablona
End Class
