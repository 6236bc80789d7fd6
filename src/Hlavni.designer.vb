Partial Class Hlavni
    Inherits System.Windows.Forms.Form

    'POZNÁMKA: Následující procedura je vyžadována Návrhářem Windows Form.
    'Může být upraven pomocí Návrháře Windows Form.  
    'Neupravovat ji prostřednictvím editoru kódu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Hlavni))
        Me.OFD1 = New System.Windows.Forms.OpenFileDialog()
        Me.GBImpSou = New System.Windows.Forms.GroupBox()
        Me.NUDPorList = New System.Windows.Forms.NumericUpDown()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.RBXml = New System.Windows.Forms.RadioButton()
        Me.BLoadFile = New System.Windows.Forms.Button()
        Me.TBOddel = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CBKodovani = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBList = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RBCsv = New System.Windows.Forms.RadioButton()
        Me.RBXlsAlter = New System.Windows.Forms.RadioButton()
        Me.RBXls = New System.Windows.Forms.RadioButton()
        Me.LVybSou = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TBVybSou = New System.Windows.Forms.TextBox()
        Me.BVybSou = New System.Windows.Forms.Button()
        Me.NUDOdRow = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LPolozek = New System.Windows.Forms.Label()
        Me.GVData = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GBSablona = New System.Windows.Forms.GroupBox()
        Me.TBElementRepeatName = New System.Windows.Forms.TextBox()
        Me.LRepeatElName = New System.Windows.Forms.Label()
        Me.TBElementRepeat = New System.Windows.Forms.TextBox()
        Me.LRepeatEl = New System.Windows.Forms.Label()
        Me.TBObrPath = New System.Windows.Forms.TextBox()
        Me.BObrPath = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.NUDVP3Col = New System.Windows.Forms.NumericUpDown()
        Me.NUDVP2Col = New System.Windows.Forms.NumericUpDown()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.NUDVP1Col = New System.Windows.Forms.NumericUpDown()
        Me.TBVP3 = New System.Windows.Forms.TextBox()
        Me.NUDVP3Length = New System.Windows.Forms.NumericUpDown()
        Me.TBVP2 = New System.Windows.Forms.TextBox()
        Me.NUDVP2Length = New System.Windows.Forms.NumericUpDown()
        Me.TBVP1 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.NUDVP1Length = New System.Windows.Forms.NumericUpDown()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.NUDSouvisOdkaz = New System.Windows.Forms.NumericUpDown()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.NUDPodrobnyPopis = New System.Windows.Forms.NumericUpDown()
        Me.NUDShortName = New System.Windows.Forms.NumericUpDown()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.NUDText = New System.Windows.Forms.NumericUpDown()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.NUDNote = New System.Windows.Forms.NumericUpDown()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.NUDMJ2Koeficient = New System.Windows.Forms.NumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.NUDMJ2 = New System.Windows.Forms.NumericUpDown()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.NUDObjem = New System.Windows.Forms.NumericUpDown()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.NUDHmotnost = New System.Windows.Forms.NumericUpDown()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.NUDLimitMin = New System.Windows.Forms.NumericUpDown()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.NUDObr = New System.Windows.Forms.NumericUpDown()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.NUDStrPopis = New System.Windows.Forms.NumericUpDown()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.NUDVyrobce = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Ltxt5 = New System.Windows.Forms.Label()
        Me.NUDMJ = New System.Windows.Forms.NumericUpDown()
        Me.Ltxt7 = New System.Windows.Forms.Label()
        Me.NUDProdCena = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NUDNakCena = New System.Windows.Forms.NumericUpDown()
        Me.ChBSDphProd = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ChBSDphNak = New System.Windows.Forms.CheckBox()
        Me.NUDUprEan = New System.Windows.Forms.NumericUpDown()
        Me.NUDUprObjNazev = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NUDUprNazev = New System.Windows.Forms.NumericUpDown()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NUDNazZas = New System.Windows.Forms.NumericUpDown()
        Me.Ltxt3 = New System.Windows.Forms.Label()
        Me.NUDEANZas = New System.Windows.Forms.NumericUpDown()
        Me.Ltxt2 = New System.Windows.Forms.Label()
        Me.NUDKodZas = New System.Windows.Forms.NumericUpDown()
        Me.Ltxt1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.NUDObjNaz = New System.Windows.Forms.NumericUpDown()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.NUDCenaZaMjProdej = New System.Windows.Forms.NumericUpDown()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.NUDCelkem2SnizProdej = New System.Windows.Forms.NumericUpDown()
        Me.NUDCelkem0DPHProdej = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.NUDDph = New System.Windows.Forms.NumericUpDown()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TBDphHigh = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TBDph0 = New System.Windows.Forms.TextBox()
        Me.NUDCelkemPlneDPHProdej = New System.Windows.Forms.NumericUpDown()
        Me.NUDCelkem1SnizProdej = New System.Windows.Forms.NumericUpDown()
        Me.TBDph2 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TBDph1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TBVybSouSabl = New System.Windows.Forms.TextBox()
        Me.BVybSouSabl = New System.Windows.Forms.Button()
        Me.CBFirma = New System.Windows.Forms.ComboBox()
        Me.LFirma = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BAdresa = New System.Windows.Forms.Button()
        Me.BSklad = New System.Windows.Forms.Button()
        Me.CBSklad = New System.Windows.Forms.ComboBox()
        Me.BAktAdrSkl = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CBAdr = New System.Windows.Forms.ComboBox()
        Me.LOdb = New System.Windows.Forms.Label()
        Me.BKopieSabl = New System.Windows.Forms.Button()
        Me.BRenameSabl = New System.Windows.Forms.Button()
        Me.BDelSabl = New System.Windows.Forms.Button()
        Me.BSaveImp = New System.Windows.Forms.Button()
        Me.NUDCutRow = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CBSablona = New System.Windows.Forms.ComboBox()
        Me.BAktualizovat = New System.Windows.Forms.Button()
        Me.Logo = New System.Windows.Forms.PictureBox()
        Me.BOk = New System.Windows.Forms.Button()
        Me.BNastav = New System.Windows.Forms.Button()
        Me.BZalDatabase = New System.Windows.Forms.Button()
        Me.BFirmy = New System.Windows.Forms.Button()
        Me.GBZalKarty = New System.Windows.Forms.GroupBox()
        Me.TBCenSkp = New System.Windows.Forms.TextBox()
        Me.ChBZalozKarty = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.GBImpSou.SuspendLayout()
        CType(Me.NUDPorList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDOdRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GBSablona.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.NUDVP3Col, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVP2Col, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVP1Col, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVP3Length, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVP2Length, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVP1Length, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDSouvisOdkaz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDPodrobnyPopis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDShortName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDMJ2Koeficient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDMJ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDObjem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDHmotnost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDLimitMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDObr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDStrPopis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDVyrobce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDMJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDProdCena, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDNakCena, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDUprEan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDUprObjNazev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDUprNazev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.NUDNazZas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDEANZas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDKodZas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDObjNaz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.NUDCenaZaMjProdej, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDCelkem2SnizProdej, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDCelkem0DPHProdej, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDDph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDCelkemPlneDPHProdej, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDCelkem1SnizProdej, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.NUDCutRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBZalKarty.SuspendLayout()
        Me.SuspendLayout()
        '
        'OFD1
        '
        Me.OFD1.FileName = "OFD1"
        '
        'GBImpSou
        '
        Me.GBImpSou.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBImpSou.Controls.Add(Me.NUDPorList)
        Me.GBImpSou.Controls.Add(Me.Label31)
        Me.GBImpSou.Controls.Add(Me.RBXml)
        Me.GBImpSou.Controls.Add(Me.BLoadFile)
        Me.GBImpSou.Controls.Add(Me.TBOddel)
        Me.GBImpSou.Controls.Add(Me.Label5)
        Me.GBImpSou.Controls.Add(Me.CBKodovani)
        Me.GBImpSou.Controls.Add(Me.Label4)
        Me.GBImpSou.Controls.Add(Me.TBList)
        Me.GBImpSou.Controls.Add(Me.Label2)
        Me.GBImpSou.Controls.Add(Me.RBCsv)
        Me.GBImpSou.Controls.Add(Me.RBXlsAlter)
        Me.GBImpSou.Controls.Add(Me.RBXls)
        Me.GBImpSou.Controls.Add(Me.LVybSou)
        Me.GBImpSou.Controls.Add(Me.Label1)
        Me.GBImpSou.Controls.Add(Me.TBVybSou)
        Me.GBImpSou.Controls.Add(Me.BVybSou)
        Me.GBImpSou.Location = New System.Drawing.Point(5, 41)
        Me.GBImpSou.Name = "GBImpSou"
        Me.GBImpSou.Size = New System.Drawing.Size(1436, 112)
        Me.GBImpSou.TabIndex = 11
        Me.GBImpSou.TabStop = False
        Me.GBImpSou.Text = "Vyberte soubor pro aktualizaci"
        '
        'NUDPorList
        '
        Me.NUDPorList.Location = New System.Drawing.Point(320, 88)
        Me.NUDPorList.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDPorList.Name = "NUDPorList"
        Me.NUDPorList.Size = New System.Drawing.Size(37, 20)
        Me.NUDPorList.TabIndex = 34
        Me.NUDPorList.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(215, 90)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(99, 13)
        Me.Label31.TabIndex = 33
        Me.Label31.Text = "Zadejte pořadí listu"
        '
        'RBXml
        '
        Me.RBXml.AutoSize = True
        Me.RBXml.Location = New System.Drawing.Point(741, 69)
        Me.RBXml.Name = "RBXml"
        Me.RBXml.Size = New System.Drawing.Size(84, 17)
        Me.RBXml.TabIndex = 32
        Me.RBXml.Text = "xml struktura"
        Me.RBXml.UseVisualStyleBackColor = True
        '
        'BLoadFile
        '
        Me.BLoadFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BLoadFile.BackColor = System.Drawing.Color.GreenYellow
        Me.BLoadFile.Enabled = False
        Me.BLoadFile.Location = New System.Drawing.Point(1336, 85)
        Me.BLoadFile.Name = "BLoadFile"
        Me.BLoadFile.Size = New System.Drawing.Size(94, 23)
        Me.BLoadFile.TabIndex = 15
        Me.BLoadFile.Text = "Načíst soubor"
        Me.BLoadFile.UseVisualStyleBackColor = False
        '
        'TBOddel
        '
        Me.TBOddel.Location = New System.Drawing.Point(498, 87)
        Me.TBOddel.Name = "TBOddel"
        Me.TBOddel.Size = New System.Drawing.Size(47, 20)
        Me.TBOddel.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(435, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "oddělovač"
        '
        'CBKodovani
        '
        Me.CBKodovani.FormattingEnabled = True
        Me.CBKodovani.Items.AddRange(New Object() {"UTF-8", "windows-1250"})
        Me.CBKodovani.Location = New System.Drawing.Point(554, 87)
        Me.CBKodovani.Name = "CBKodovani"
        Me.CBKodovani.Size = New System.Drawing.Size(121, 21)
        Me.CBKodovani.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(551, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Kódování"
        '
        'TBList
        '
        Me.TBList.Location = New System.Drawing.Point(34, 87)
        Me.TBList.Name = "TBList"
        Me.TBList.Size = New System.Drawing.Size(62, 20)
        Me.TBList.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "list"
        '
        'RBCsv
        '
        Me.RBCsv.AutoSize = True
        Me.RBCsv.Location = New System.Drawing.Point(428, 69)
        Me.RBCsv.Name = "RBCsv"
        Me.RBCsv.Size = New System.Drawing.Size(117, 17)
        Me.RBCsv.TabIndex = 6
        Me.RBCsv.Text = "csv s oddělovačem"
        Me.RBCsv.UseVisualStyleBackColor = True
        '
        'RBXlsAlter
        '
        Me.RBXlsAlter.AutoSize = True
        Me.RBXlsAlter.Location = New System.Drawing.Point(218, 69)
        Me.RBXlsAlter.Name = "RBXlsAlter"
        Me.RBXlsAlter.Size = New System.Drawing.Size(139, 17)
        Me.RBXlsAlter.TabIndex = 5
        Me.RBXlsAlter.Text = "xls - alternativní načtení"
        Me.RBXlsAlter.UseVisualStyleBackColor = True
        '
        'RBXls
        '
        Me.RBXls.AutoSize = True
        Me.RBXls.Checked = True
        Me.RBXls.Location = New System.Drawing.Point(9, 69)
        Me.RBXls.Name = "RBXls"
        Me.RBXls.Size = New System.Drawing.Size(93, 17)
        Me.RBXls.TabIndex = 4
        Me.RBXls.TabStop = True
        Me.RBXls.Text = "xls - MS Office"
        Me.RBXls.UseVisualStyleBackColor = True
        '
        'LVybSou
        '
        Me.LVybSou.AutoSize = True
        Me.LVybSou.Location = New System.Drawing.Point(87, 45)
        Me.LVybSou.Margin = New System.Windows.Forms.Padding(0)
        Me.LVybSou.Name = "LVybSou"
        Me.LVybSou.Size = New System.Drawing.Size(50, 13)
        Me.LVybSou.TabIndex = 3
        Me.LVybSou.Text = "LVybSou"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 45)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Vybraný soubor:"
        '
        'TBVybSou
        '
        Me.TBVybSou.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBVybSou.Location = New System.Drawing.Point(6, 22)
        Me.TBVybSou.Name = "TBVybSou"
        Me.TBVybSou.Size = New System.Drawing.Size(1321, 20)
        Me.TBVybSou.TabIndex = 1
        '
        'BVybSou
        '
        Me.BVybSou.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BVybSou.Location = New System.Drawing.Point(1336, 19)
        Me.BVybSou.Name = "BVybSou"
        Me.BVybSou.Size = New System.Drawing.Size(94, 23)
        Me.BVybSou.TabIndex = 0
        Me.BVybSou.Text = "Vybrat soubor"
        Me.BVybSou.UseVisualStyleBackColor = True
        '
        'NUDOdRow
        '
        Me.NUDOdRow.Location = New System.Drawing.Point(21, 32)
        Me.NUDOdRow.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUDOdRow.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDOdRow.Name = "NUDOdRow"
        Me.NUDOdRow.Size = New System.Drawing.Size(49, 20)
        Me.NUDOdRow.TabIndex = 1
        Me.NUDOdRow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Začít od řádku"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 722)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Položek:"
        '
        'LPolozek
        '
        Me.LPolozek.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LPolozek.AutoSize = True
        Me.LPolozek.Location = New System.Drawing.Point(50, 722)
        Me.LPolozek.Margin = New System.Windows.Forms.Padding(0)
        Me.LPolozek.Name = "LPolozek"
        Me.LPolozek.Size = New System.Drawing.Size(51, 13)
        Me.LPolozek.TabIndex = 14
        Me.LPolozek.Text = "LPolozek"
        '
        'GVData
        '
        Me.GVData.AllowUserToAddRows = False
        Me.GVData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GVData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GVData.Location = New System.Drawing.Point(5, 521)
        Me.GVData.Name = "GVData"
        Me.GVData.Size = New System.Drawing.Size(1436, 198)
        Me.GVData.TabIndex = 15
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.GBSablona)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.CBSablona)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 159)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1436, 356)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nastavení aktualizace"
        '
        'GBSablona
        '
        Me.GBSablona.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBSablona.Controls.Add(Me.TBElementRepeatName)
        Me.GBSablona.Controls.Add(Me.LRepeatElName)
        Me.GBSablona.Controls.Add(Me.TBElementRepeat)
        Me.GBSablona.Controls.Add(Me.LRepeatEl)
        Me.GBSablona.Controls.Add(Me.TBObrPath)
        Me.GBSablona.Controls.Add(Me.BObrPath)
        Me.GBSablona.Controls.Add(Me.Label40)
        Me.GBSablona.Controls.Add(Me.Panel4)
        Me.GBSablona.Controls.Add(Me.Panel3)
        Me.GBSablona.Controls.Add(Me.Panel2)
        Me.GBSablona.Controls.Add(Me.Label29)
        Me.GBSablona.Controls.Add(Me.TBVybSouSabl)
        Me.GBSablona.Controls.Add(Me.BVybSouSabl)
        Me.GBSablona.Controls.Add(Me.CBFirma)
        Me.GBSablona.Controls.Add(Me.LFirma)
        Me.GBSablona.Controls.Add(Me.Panel1)
        Me.GBSablona.Controls.Add(Me.BKopieSabl)
        Me.GBSablona.Controls.Add(Me.BRenameSabl)
        Me.GBSablona.Controls.Add(Me.BDelSabl)
        Me.GBSablona.Controls.Add(Me.BSaveImp)
        Me.GBSablona.Controls.Add(Me.NUDOdRow)
        Me.GBSablona.Controls.Add(Me.Label3)
        Me.GBSablona.Controls.Add(Me.NUDCutRow)
        Me.GBSablona.Controls.Add(Me.Label8)
        Me.GBSablona.Location = New System.Drawing.Point(6, 40)
        Me.GBSablona.Name = "GBSablona"
        Me.GBSablona.Size = New System.Drawing.Size(1423, 310)
        Me.GBSablona.TabIndex = 2
        Me.GBSablona.TabStop = False
        Me.GBSablona.Text = "Šablona pro import do SW Pohoda"
        '
        'TBElementRepeatName
        '
        Me.TBElementRepeatName.Location = New System.Drawing.Point(418, 98)
        Me.TBElementRepeatName.Name = "TBElementRepeatName"
        Me.TBElementRepeatName.Size = New System.Drawing.Size(121, 20)
        Me.TBElementRepeatName.TabIndex = 118
        '
        'LRepeatElName
        '
        Me.LRepeatElName.AutoSize = True
        Me.LRepeatElName.Location = New System.Drawing.Point(258, 101)
        Me.LRepeatElName.Name = "LRepeatElName"
        Me.LRepeatElName.Size = New System.Drawing.Size(159, 13)
        Me.LRepeatElName.TabIndex = 117
        Me.LRepeatElName.Text = "Název opakujícího se elementu"
        '
        'TBElementRepeat
        '
        Me.TBElementRepeat.Location = New System.Drawing.Point(131, 98)
        Me.TBElementRepeat.Name = "TBElementRepeat"
        Me.TBElementRepeat.Size = New System.Drawing.Size(121, 20)
        Me.TBElementRepeat.TabIndex = 36
        '
        'LRepeatEl
        '
        Me.LRepeatEl.AutoSize = True
        Me.LRepeatEl.Location = New System.Drawing.Point(16, 101)
        Me.LRepeatEl.Name = "LRepeatEl"
        Me.LRepeatEl.Size = New System.Drawing.Size(109, 13)
        Me.LRepeatEl.TabIndex = 35
        Me.LRepeatEl.Text = "Opakující se element"
        '
        'TBObrPath
        '
        Me.TBObrPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBObrPath.Location = New System.Drawing.Point(332, 71)
        Me.TBObrPath.Name = "TBObrPath"
        Me.TBObrPath.Size = New System.Drawing.Size(648, 20)
        Me.TBObrPath.TabIndex = 116
        '
        'BObrPath
        '
        Me.BObrPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BObrPath.Location = New System.Drawing.Point(986, 69)
        Me.BObrPath.Name = "BObrPath"
        Me.BObrPath.Size = New System.Drawing.Size(94, 23)
        Me.BObrPath.TabIndex = 115
        Me.BObrPath.Text = "Adresář obázků"
        Me.BObrPath.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(329, 55)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(366, 13)
        Me.Label40.TabIndex = 114
        Me.Label40.Text = "Zvolte adresář pro umístění obrázků (musí být nejprve zvolen v sw Pohoda)"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.NUDVP3Col)
        Me.Panel4.Controls.Add(Me.NUDVP2Col)
        Me.Panel4.Controls.Add(Me.Label49)
        Me.Panel4.Controls.Add(Me.NUDVP1Col)
        Me.Panel4.Controls.Add(Me.TBVP3)
        Me.Panel4.Controls.Add(Me.NUDVP3Length)
        Me.Panel4.Controls.Add(Me.TBVP2)
        Me.Panel4.Controls.Add(Me.NUDVP2Length)
        Me.Panel4.Controls.Add(Me.TBVP1)
        Me.Panel4.Controls.Add(Me.Label48)
        Me.Panel4.Controls.Add(Me.Label47)
        Me.Panel4.Controls.Add(Me.NUDVP1Length)
        Me.Panel4.Controls.Add(Me.Label46)
        Me.Panel4.Controls.Add(Me.Label45)
        Me.Panel4.Controls.Add(Me.NUDSouvisOdkaz)
        Me.Panel4.Controls.Add(Me.Label44)
        Me.Panel4.Controls.Add(Me.NUDPodrobnyPopis)
        Me.Panel4.Controls.Add(Me.NUDShortName)
        Me.Panel4.Controls.Add(Me.Label43)
        Me.Panel4.Controls.Add(Me.NUDText)
        Me.Panel4.Controls.Add(Me.Label41)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.NUDNote)
        Me.Panel4.Controls.Add(Me.Label39)
        Me.Panel4.Controls.Add(Me.NUDMJ2Koeficient)
        Me.Panel4.Controls.Add(Me.Label38)
        Me.Panel4.Controls.Add(Me.NUDMJ2)
        Me.Panel4.Controls.Add(Me.Label37)
        Me.Panel4.Controls.Add(Me.NUDObjem)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.NUDHmotnost)
        Me.Panel4.Controls.Add(Me.Label35)
        Me.Panel4.Controls.Add(Me.NUDLimitMin)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.NUDObr)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Panel4.Controls.Add(Me.NUDStrPopis)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.NUDVyrobce)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Ltxt5)
        Me.Panel4.Controls.Add(Me.NUDMJ)
        Me.Panel4.Controls.Add(Me.Ltxt7)
        Me.Panel4.Controls.Add(Me.NUDProdCena)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.NUDNakCena)
        Me.Panel4.Controls.Add(Me.ChBSDphProd)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Controls.Add(Me.ChBSDphNak)
        Me.Panel4.Controls.Add(Me.NUDUprEan)
        Me.Panel4.Controls.Add(Me.NUDUprObjNazev)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.NUDUprNazev)
        Me.Panel4.Location = New System.Drawing.Point(190, 124)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(790, 179)
        Me.Panel4.TabIndex = 113
        '
        'NUDVP3Col
        '
        Me.NUDVP3Col.Location = New System.Drawing.Point(664, 85)
        Me.NUDVP3Col.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDVP3Col.Name = "NUDVP3Col"
        Me.NUDVP3Col.Size = New System.Drawing.Size(36, 20)
        Me.NUDVP3Col.TabIndex = 103
        '
        'NUDVP2Col
        '
        Me.NUDVP2Col.Location = New System.Drawing.Point(664, 65)
        Me.NUDVP2Col.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDVP2Col.Name = "NUDVP2Col"
        Me.NUDVP2Col.Size = New System.Drawing.Size(36, 20)
        Me.NUDVP2Col.TabIndex = 100
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(661, 28)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(46, 13)
        Me.Label49.TabIndex = 103
        Me.Label49.Text = "Sloupec"
        '
        'NUDVP1Col
        '
        Me.NUDVP1Col.Location = New System.Drawing.Point(664, 45)
        Me.NUDVP1Col.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDVP1Col.Name = "NUDVP1Col"
        Me.NUDVP1Col.Size = New System.Drawing.Size(36, 20)
        Me.NUDVP1Col.TabIndex = 97
        '
        'TBVP3
        '
        Me.TBVP3.Location = New System.Drawing.Point(512, 84)
        Me.TBVP3.Name = "TBVP3"
        Me.TBVP3.Size = New System.Drawing.Size(100, 20)
        Me.TBVP3.TabIndex = 101
        '
        'NUDVP3Length
        '
        Me.NUDVP3Length.Location = New System.Drawing.Point(615, 84)
        Me.NUDVP3Length.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.NUDVP3Length.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUDVP3Length.Name = "NUDVP3Length"
        Me.NUDVP3Length.Size = New System.Drawing.Size(46, 20)
        Me.NUDVP3Length.TabIndex = 102
        '
        'TBVP2
        '
        Me.TBVP2.Location = New System.Drawing.Point(512, 64)
        Me.TBVP2.Name = "TBVP2"
        Me.TBVP2.Size = New System.Drawing.Size(100, 20)
        Me.TBVP2.TabIndex = 98
        '
        'NUDVP2Length
        '
        Me.NUDVP2Length.Location = New System.Drawing.Point(615, 64)
        Me.NUDVP2Length.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.NUDVP2Length.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUDVP2Length.Name = "NUDVP2Length"
        Me.NUDVP2Length.Size = New System.Drawing.Size(46, 20)
        Me.NUDVP2Length.TabIndex = 99
        '
        'TBVP1
        '
        Me.TBVP1.Location = New System.Drawing.Point(512, 44)
        Me.TBVP1.Name = "TBVP1"
        Me.TBVP1.Size = New System.Drawing.Size(100, 20)
        Me.TBVP1.TabIndex = 95
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(612, 27)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 13)
        Me.Label48.TabIndex = 96
        Me.Label48.Text = "Délka"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(509, 28)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(79, 13)
        Me.Label47.TabIndex = 94
        Me.Label47.Text = "Název db. pole"
        '
        'NUDVP1Length
        '
        Me.NUDVP1Length.Location = New System.Drawing.Point(615, 44)
        Me.NUDVP1Length.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.NUDVP1Length.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NUDVP1Length.Name = "NUDVP1Length"
        Me.NUDVP1Length.Size = New System.Drawing.Size(46, 20)
        Me.NUDVP1Length.TabIndex = 96
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label46.Location = New System.Drawing.Point(512, 5)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(139, 13)
        Me.Label46.TabIndex = 93
        Me.Label46.Text = "Volitelné parametry typu text"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(637, 151)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(93, 13)
        Me.Label45.TabIndex = 91
        Me.Label45.Text = "Související odkaz"
        Me.Label45.Visible = False
        '
        'NUDSouvisOdkaz
        '
        Me.NUDSouvisOdkaz.Location = New System.Drawing.Point(742, 147)
        Me.NUDSouvisOdkaz.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDSouvisOdkaz.Name = "NUDSouvisOdkaz"
        Me.NUDSouvisOdkaz.Size = New System.Drawing.Size(36, 20)
        Me.NUDSouvisOdkaz.TabIndex = 24
        Me.NUDSouvisOdkaz.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(368, 88)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(102, 13)
        Me.Label44.TabIndex = 89
        Me.Label44.Text = "Internet podrobný p."
        '
        'NUDPodrobnyPopis
        '
        Me.NUDPodrobnyPopis.Location = New System.Drawing.Point(473, 84)
        Me.NUDPodrobnyPopis.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDPodrobnyPopis.Name = "NUDPodrobnyPopis"
        Me.NUDPodrobnyPopis.Size = New System.Drawing.Size(36, 20)
        Me.NUDPodrobnyPopis.TabIndex = 23
        '
        'NUDShortName
        '
        Me.NUDShortName.Location = New System.Drawing.Point(122, 104)
        Me.NUDShortName.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDShortName.Name = "NUDShortName"
        Me.NUDShortName.Size = New System.Drawing.Size(36, 20)
        Me.NUDShortName.TabIndex = 12
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 108)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(84, 13)
        Me.Label43.TabIndex = 88
        Me.Label43.Text = "Zkrácený název"
        '
        'NUDText
        '
        Me.NUDText.Location = New System.Drawing.Point(122, 84)
        Me.NUDText.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDText.Name = "NUDText"
        Me.NUDText.Size = New System.Drawing.Size(36, 20)
        Me.NUDText.TabIndex = 11
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 88)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(69, 13)
        Me.Label41.TabIndex = 86
        Me.Label41.Text = "Text k názvu"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(368, 128)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(57, 13)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "Poznámka"
        '
        'NUDNote
        '
        Me.NUDNote.Location = New System.Drawing.Point(473, 124)
        Me.NUDNote.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDNote.Name = "NUDNote"
        Me.NUDNote.Size = New System.Drawing.Size(36, 20)
        Me.NUDNote.TabIndex = 26
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(224, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(79, 13)
        Me.Label39.TabIndex = 81
        Me.Label39.Text = "MJ 2 koeficient"
        '
        'NUDMJ2Koeficient
        '
        Me.NUDMJ2Koeficient.Location = New System.Drawing.Point(329, 64)
        Me.NUDMJ2Koeficient.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDMJ2Koeficient.Name = "NUDMJ2Koeficient"
        Me.NUDMJ2Koeficient.Size = New System.Drawing.Size(36, 20)
        Me.NUDMJ2Koeficient.TabIndex = 17
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(224, 48)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(30, 13)
        Me.Label38.TabIndex = 79
        Me.Label38.Text = "MJ 2"
        '
        'NUDMJ2
        '
        Me.NUDMJ2.Location = New System.Drawing.Point(329, 44)
        Me.NUDMJ2.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDMJ2.Name = "NUDMJ2"
        Me.NUDMJ2.Size = New System.Drawing.Size(36, 20)
        Me.NUDMJ2.TabIndex = 16
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(368, 48)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(37, 13)
        Me.Label37.TabIndex = 77
        Me.Label37.Text = "Objem"
        '
        'NUDObjem
        '
        Me.NUDObjem.Location = New System.Drawing.Point(473, 44)
        Me.NUDObjem.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDObjem.Name = "NUDObjem"
        Me.NUDObjem.Size = New System.Drawing.Size(36, 20)
        Me.NUDObjem.TabIndex = 21
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(368, 28)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 75
        Me.Label36.Text = "Hmotnost"
        '
        'NUDHmotnost
        '
        Me.NUDHmotnost.Location = New System.Drawing.Point(473, 24)
        Me.NUDHmotnost.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDHmotnost.Name = "NUDHmotnost"
        Me.NUDHmotnost.Size = New System.Drawing.Size(36, 20)
        Me.NUDHmotnost.TabIndex = 20
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(224, 108)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Text = "Limit (minimum)"
        '
        'NUDLimitMin
        '
        Me.NUDLimitMin.Location = New System.Drawing.Point(329, 104)
        Me.NUDLimitMin.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDLimitMin.Name = "NUDLimitMin"
        Me.NUDLimitMin.Size = New System.Drawing.Size(36, 20)
        Me.NUDLimitMin.TabIndex = 19
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(368, 108)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(84, 13)
        Me.Label34.TabIndex = 71
        Me.Label34.Text = "Internet obrázek"
        '
        'NUDObr
        '
        Me.NUDObr.Location = New System.Drawing.Point(473, 104)
        Me.NUDObr.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDObr.Name = "NUDObr"
        Me.NUDObr.Size = New System.Drawing.Size(36, 20)
        Me.NUDObr.TabIndex = 25
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(368, 68)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(92, 13)
        Me.Label33.TabIndex = 69
        Me.Label33.Text = "Internet stručný p."
        '
        'NUDStrPopis
        '
        Me.NUDStrPopis.Location = New System.Drawing.Point(473, 64)
        Me.NUDStrPopis.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDStrPopis.Name = "NUDStrPopis"
        Me.NUDStrPopis.Size = New System.Drawing.Size(36, 20)
        Me.NUDStrPopis.TabIndex = 22
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(224, 88)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(46, 13)
        Me.Label32.TabIndex = 67
        Me.Label32.Text = "Výrobce"
        '
        'NUDVyrobce
        '
        Me.NUDVyrobce.Location = New System.Drawing.Point(329, 84)
        Me.NUDVyrobce.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDVyrobce.Name = "NUDVyrobce"
        Me.NUDVyrobce.Size = New System.Drawing.Size(36, 20)
        Me.NUDVyrobce.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "Změnit na kartě:"
        '
        'Ltxt5
        '
        Me.Ltxt5.AutoSize = True
        Me.Ltxt5.Location = New System.Drawing.Point(224, 28)
        Me.Ltxt5.Name = "Ltxt5"
        Me.Ltxt5.Size = New System.Drawing.Size(21, 13)
        Me.Ltxt5.TabIndex = 0
        Me.Ltxt5.Text = "MJ"
        '
        'NUDMJ
        '
        Me.NUDMJ.Location = New System.Drawing.Point(329, 24)
        Me.NUDMJ.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDMJ.Name = "NUDMJ"
        Me.NUDMJ.Size = New System.Drawing.Size(36, 20)
        Me.NUDMJ.TabIndex = 15
        '
        'Ltxt7
        '
        Me.Ltxt7.AutoSize = True
        Me.Ltxt7.Location = New System.Drawing.Point(12, 28)
        Me.Ltxt7.Name = "Ltxt7"
        Me.Ltxt7.Size = New System.Drawing.Size(74, 13)
        Me.Ltxt7.TabIndex = 0
        Me.Ltxt7.Text = "Prodejní cena"
        '
        'NUDProdCena
        '
        Me.NUDProdCena.Location = New System.Drawing.Point(122, 24)
        Me.NUDProdCena.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDProdCena.Name = "NUDProdCena"
        Me.NUDProdCena.Size = New System.Drawing.Size(36, 20)
        Me.NUDProdCena.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 13)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "Nákupní cena"
        '
        'NUDNakCena
        '
        Me.NUDNakCena.Location = New System.Drawing.Point(122, 44)
        Me.NUDNakCena.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDNakCena.Name = "NUDNakCena"
        Me.NUDNakCena.Size = New System.Drawing.Size(36, 20)
        Me.NUDNakCena.TabIndex = 8
        '
        'ChBSDphProd
        '
        Me.ChBSDphProd.AutoSize = True
        Me.ChBSDphProd.Location = New System.Drawing.Point(161, 26)
        Me.ChBSDphProd.Name = "ChBSDphProd"
        Me.ChBSDphProd.Size = New System.Drawing.Size(57, 17)
        Me.ChBSDphProd.TabIndex = 7
        Me.ChBSDphProd.Text = "s DPH"
        Me.ChBSDphProd.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 147)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 13)
        Me.Label15.TabIndex = 66
        Me.Label15.Text = "Čárový kód zásoby"
        '
        'ChBSDphNak
        '
        Me.ChBSDphNak.AutoSize = True
        Me.ChBSDphNak.Location = New System.Drawing.Point(161, 46)
        Me.ChBSDphNak.Name = "ChBSDphNak"
        Me.ChBSDphNak.Size = New System.Drawing.Size(57, 17)
        Me.ChBSDphNak.TabIndex = 9
        Me.ChBSDphNak.Text = "s DPH"
        Me.ChBSDphNak.UseVisualStyleBackColor = True
        '
        'NUDUprEan
        '
        Me.NUDUprEan.Location = New System.Drawing.Point(122, 144)
        Me.NUDUprEan.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDUprEan.Name = "NUDUprEan"
        Me.NUDUprEan.Size = New System.Drawing.Size(36, 20)
        Me.NUDUprEan.TabIndex = 14
        '
        'NUDUprObjNazev
        '
        Me.NUDUprObjNazev.Location = New System.Drawing.Point(122, 124)
        Me.NUDUprObjNazev.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDUprObjNazev.Name = "NUDUprObjNazev"
        Me.NUDUprObjNazev.Size = New System.Drawing.Size(36, 20)
        Me.NUDUprObjNazev.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 13)
        Me.Label14.TabIndex = 64
        Me.Label14.Text = "Název zásoby"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 13)
        Me.Label12.TabIndex = 62
        Me.Label12.Text = "Objednací název"
        '
        'NUDUprNazev
        '
        Me.NUDUprNazev.Location = New System.Drawing.Point(122, 64)
        Me.NUDUprNazev.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDUprNazev.Name = "NUDUprNazev"
        Me.NUDUprNazev.Size = New System.Drawing.Size(36, 20)
        Me.NUDUprNazev.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.NUDNazZas)
        Me.Panel3.Controls.Add(Me.Ltxt3)
        Me.Panel3.Controls.Add(Me.NUDEANZas)
        Me.Panel3.Controls.Add(Me.Ltxt2)
        Me.Panel3.Controls.Add(Me.NUDKodZas)
        Me.Panel3.Controls.Add(Me.Ltxt1)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.NUDObjNaz)
        Me.Panel3.Location = New System.Drawing.Point(6, 124)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(178, 179)
        Me.Panel3.TabIndex = 112
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 13)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "Nalézt kartu dle:"
        '
        'NUDNazZas
        '
        Me.NUDNazZas.Location = New System.Drawing.Point(124, 64)
        Me.NUDNazZas.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDNazZas.Name = "NUDNazZas"
        Me.NUDNazZas.Size = New System.Drawing.Size(36, 20)
        Me.NUDNazZas.TabIndex = 5
        '
        'Ltxt3
        '
        Me.Ltxt3.AutoSize = True
        Me.Ltxt3.Location = New System.Drawing.Point(14, 68)
        Me.Ltxt3.Name = "Ltxt3"
        Me.Ltxt3.Size = New System.Drawing.Size(74, 13)
        Me.Ltxt3.TabIndex = 0
        Me.Ltxt3.Text = "Název zásoby"
        '
        'NUDEANZas
        '
        Me.NUDEANZas.Location = New System.Drawing.Point(124, 44)
        Me.NUDEANZas.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDEANZas.Name = "NUDEANZas"
        Me.NUDEANZas.Size = New System.Drawing.Size(36, 20)
        Me.NUDEANZas.TabIndex = 4
        '
        'Ltxt2
        '
        Me.Ltxt2.AutoSize = True
        Me.Ltxt2.Location = New System.Drawing.Point(14, 48)
        Me.Ltxt2.Name = "Ltxt2"
        Me.Ltxt2.Size = New System.Drawing.Size(97, 13)
        Me.Ltxt2.TabIndex = 0
        Me.Ltxt2.Text = "Čárový kód zásoby"
        '
        'NUDKodZas
        '
        Me.NUDKodZas.Location = New System.Drawing.Point(124, 24)
        Me.NUDKodZas.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDKodZas.Name = "NUDKodZas"
        Me.NUDKodZas.Size = New System.Drawing.Size(36, 20)
        Me.NUDKodZas.TabIndex = 3
        '
        'Ltxt1
        '
        Me.Ltxt1.AutoSize = True
        Me.Ltxt1.Location = New System.Drawing.Point(14, 28)
        Me.Ltxt1.Name = "Ltxt1"
        Me.Ltxt1.Size = New System.Drawing.Size(62, 13)
        Me.Ltxt1.TabIndex = 0
        Me.Ltxt1.Text = "Kód zásoby"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(14, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 13)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "Objednací název"
        '
        'NUDObjNaz
        '
        Me.NUDObjNaz.Location = New System.Drawing.Point(124, 84)
        Me.NUDObjNaz.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.NUDObjNaz.Name = "NUDObjNaz"
        Me.NUDObjNaz.Size = New System.Drawing.Size(36, 20)
        Me.NUDObjNaz.TabIndex = 68
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.NUDCenaZaMjProdej)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.NUDCelkem2SnizProdej)
        Me.Panel2.Controls.Add(Me.NUDCelkem0DPHProdej)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.NUDDph)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.TBDphHigh)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.TBDph0)
        Me.Panel2.Controls.Add(Me.NUDCelkemPlneDPHProdej)
        Me.Panel2.Controls.Add(Me.NUDCelkem1SnizProdej)
        Me.Panel2.Controls.Add(Me.TBDph2)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.TBDph1)
        Me.Panel2.Location = New System.Drawing.Point(986, 124)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(330, 179)
        Me.Panel2.TabIndex = 111
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(140, 13)
        Me.Label18.TabIndex = 90
        Me.Label18.Text = "Identifikace sazby DPH"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(162, 28)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(63, 13)
        Me.Label28.TabIndex = 99
        Me.Label28.Text = "Cena za MJ"
        '
        'NUDCenaZaMjProdej
        '
        Me.NUDCenaZaMjProdej.Location = New System.Drawing.Point(289, 24)
        Me.NUDCenaZaMjProdej.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDCenaZaMjProdej.Name = "NUDCenaZaMjProdej"
        Me.NUDCenaZaMjProdej.Size = New System.Drawing.Size(36, 20)
        Me.NUDCenaZaMjProdej.TabIndex = 100
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label30.Location = New System.Drawing.Point(149, 5)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(176, 13)
        Me.Label30.TabIndex = 109
        Me.Label30.Text = "Prod. cena pro založení karet"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(162, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 13)
        Me.Label27.TabIndex = 105
        Me.Label27.Text = "Celkem 0 DPH"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 28)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(30, 13)
        Me.Label23.TabIndex = 88
        Me.Label23.Text = "DPH"
        '
        'NUDCelkem2SnizProdej
        '
        Me.NUDCelkem2SnizProdej.Location = New System.Drawing.Point(289, 84)
        Me.NUDCelkem2SnizProdej.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDCelkem2SnizProdej.Name = "NUDCelkem2SnizProdej"
        Me.NUDCelkem2SnizProdej.Size = New System.Drawing.Size(36, 20)
        Me.NUDCelkem2SnizProdej.TabIndex = 103
        '
        'NUDCelkem0DPHProdej
        '
        Me.NUDCelkem0DPHProdej.Location = New System.Drawing.Point(289, 44)
        Me.NUDCelkem0DPHProdej.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDCelkem0DPHProdej.Name = "NUDCelkem0DPHProdej"
        Me.NUDCelkem0DPHProdej.Size = New System.Drawing.Size(36, 20)
        Me.NUDCelkem0DPHProdej.TabIndex = 101
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(162, 108)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(123, 13)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "Celkem bez plného DPH"
        '
        'NUDDph
        '
        Me.NUDDph.Location = New System.Drawing.Point(63, 24)
        Me.NUDDph.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDDph.Name = "NUDDph"
        Me.NUDDph.Size = New System.Drawing.Size(36, 20)
        Me.NUDDph.TabIndex = 89
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(162, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(123, 13)
        Me.Label24.TabIndex = 108
        Me.Label24.Text = "Celkem bez 2 sníž. DPH"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(162, 68)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(123, 13)
        Me.Label26.TabIndex = 106
        Me.Label26.Text = "Celkem bez 1 sníž. DPH"
        '
        'TBDphHigh
        '
        Me.TBDphHigh.Location = New System.Drawing.Point(63, 104)
        Me.TBDphHigh.Name = "TBDphHigh"
        Me.TBDphHigh.Size = New System.Drawing.Size(36, 20)
        Me.TBDphHigh.TabIndex = 98
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 48)
        Me.Label19.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 13)
        Me.Label19.TabIndex = 91
        Me.Label19.Text = "nulová"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 108)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(27, 13)
        Me.Label22.TabIndex = 97
        Me.Label22.Text = "plná"
        '
        'TBDph0
        '
        Me.TBDph0.Location = New System.Drawing.Point(63, 44)
        Me.TBDph0.Name = "TBDph0"
        Me.TBDph0.Size = New System.Drawing.Size(36, 20)
        Me.TBDph0.TabIndex = 92
        '
        'NUDCelkemPlneDPHProdej
        '
        Me.NUDCelkemPlneDPHProdej.Location = New System.Drawing.Point(289, 104)
        Me.NUDCelkemPlneDPHProdej.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDCelkemPlneDPHProdej.Name = "NUDCelkemPlneDPHProdej"
        Me.NUDCelkemPlneDPHProdej.Size = New System.Drawing.Size(36, 20)
        Me.NUDCelkemPlneDPHProdej.TabIndex = 104
        '
        'NUDCelkem1SnizProdej
        '
        Me.NUDCelkem1SnizProdej.Location = New System.Drawing.Point(289, 64)
        Me.NUDCelkem1SnizProdej.Margin = New System.Windows.Forms.Padding(0)
        Me.NUDCelkem1SnizProdej.Name = "NUDCelkem1SnizProdej"
        Me.NUDCelkem1SnizProdej.Size = New System.Drawing.Size(36, 20)
        Me.NUDCelkem1SnizProdej.TabIndex = 102
        '
        'TBDph2
        '
        Me.TBDph2.Location = New System.Drawing.Point(63, 84)
        Me.TBDph2.Name = "TBDph2"
        Me.TBDph2.Size = New System.Drawing.Size(36, 20)
        Me.TBDph2.TabIndex = 96
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 68)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(54, 13)
        Me.Label20.TabIndex = 93
        Me.Label20.Text = "1 snížená"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(54, 13)
        Me.Label21.TabIndex = 95
        Me.Label21.Text = "2 snížená"
        '
        'TBDph1
        '
        Me.TBDph1.Location = New System.Drawing.Point(63, 64)
        Me.TBDph1.Name = "TBDph1"
        Me.TBDph1.Size = New System.Drawing.Size(36, 20)
        Me.TBDph1.TabIndex = 94
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(329, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(232, 13)
        Me.Label29.TabIndex = 110
        Me.Label29.Text = "Vyberte soubor pro aktualizace pro tuto šablonu"
        '
        'TBVybSouSabl
        '
        Me.TBVybSouSabl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBVybSouSabl.Location = New System.Drawing.Point(332, 32)
        Me.TBVybSouSabl.Name = "TBVybSouSabl"
        Me.TBVybSouSabl.Size = New System.Drawing.Size(648, 20)
        Me.TBVybSouSabl.TabIndex = 36
        '
        'BVybSouSabl
        '
        Me.BVybSouSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BVybSouSabl.Location = New System.Drawing.Point(986, 30)
        Me.BVybSouSabl.Name = "BVybSouSabl"
        Me.BVybSouSabl.Size = New System.Drawing.Size(94, 23)
        Me.BVybSouSabl.TabIndex = 35
        Me.BVybSouSabl.Text = "Soubor šablona"
        Me.BVybSouSabl.UseVisualStyleBackColor = True
        '
        'CBFirma
        '
        Me.CBFirma.FormattingEnabled = True
        Me.CBFirma.Items.AddRange(New Object() {"UTF-8", "windows-1250"})
        Me.CBFirma.Location = New System.Drawing.Point(131, 71)
        Me.CBFirma.Name = "CBFirma"
        Me.CBFirma.Size = New System.Drawing.Size(121, 21)
        Me.CBFirma.TabIndex = 87
        '
        'LFirma
        '
        Me.LFirma.AutoSize = True
        Me.LFirma.Location = New System.Drawing.Point(16, 74)
        Me.LFirma.Name = "LFirma"
        Me.LFirma.Size = New System.Drawing.Size(62, 13)
        Me.LFirma.TabIndex = 86
        Me.LFirma.Text = "Zvolte firmu"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.BAdresa)
        Me.Panel1.Controls.Add(Me.BSklad)
        Me.Panel1.Controls.Add(Me.CBSklad)
        Me.Panel1.Controls.Add(Me.BAktAdrSkl)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.CBAdr)
        Me.Panel1.Controls.Add(Me.LOdb)
        Me.Panel1.Location = New System.Drawing.Point(1098, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(218, 100)
        Me.Panel1.TabIndex = 55
        Me.Panel1.TabStop = True
        '
        'BAdresa
        '
        Me.BAdresa.Location = New System.Drawing.Point(166, 32)
        Me.BAdresa.Name = "BAdresa"
        Me.BAdresa.Size = New System.Drawing.Size(45, 23)
        Me.BAdresa.TabIndex = 4
        Me.BAdresa.Text = "Detail"
        Me.BAdresa.UseVisualStyleBackColor = True
        '
        'BSklad
        '
        Me.BSklad.Location = New System.Drawing.Point(166, 3)
        Me.BSklad.Name = "BSklad"
        Me.BSklad.Size = New System.Drawing.Size(45, 23)
        Me.BSklad.TabIndex = 2
        Me.BSklad.Text = "Detail"
        Me.BSklad.UseVisualStyleBackColor = True
        '
        'CBSklad
        '
        Me.CBSklad.FormattingEnabled = True
        Me.CBSklad.Location = New System.Drawing.Point(49, 4)
        Me.CBSklad.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.CBSklad.Name = "CBSklad"
        Me.CBSklad.Size = New System.Drawing.Size(114, 21)
        Me.CBSklad.TabIndex = 1
        '
        'BAktAdrSkl
        '
        Me.BAktAdrSkl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAktAdrSkl.Location = New System.Drawing.Point(49, 67)
        Me.BAktAdrSkl.Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
        Me.BAktAdrSkl.Name = "BAktAdrSkl"
        Me.BAktAdrSkl.Size = New System.Drawing.Size(162, 23)
        Me.BAktAdrSkl.TabIndex = 5
        Me.BAktAdrSkl.Text = "Aktualizovat ze SW Pohoda"
        Me.BAktAdrSkl.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.SystemColors.Control
        Me.Label13.Location = New System.Drawing.Point(0, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Sklad"
        '
        'CBAdr
        '
        Me.CBAdr.FormattingEnabled = True
        Me.CBAdr.ItemHeight = 13
        Me.CBAdr.Location = New System.Drawing.Point(49, 33)
        Me.CBAdr.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.CBAdr.Name = "CBAdr"
        Me.CBAdr.Size = New System.Drawing.Size(114, 21)
        Me.CBAdr.TabIndex = 10
        '
        'LOdb
        '
        Me.LOdb.AutoSize = True
        Me.LOdb.ForeColor = System.Drawing.SystemColors.Control
        Me.LOdb.Location = New System.Drawing.Point(0, 37)
        Me.LOdb.Margin = New System.Windows.Forms.Padding(0)
        Me.LOdb.Name = "LOdb"
        Me.LOdb.Size = New System.Drawing.Size(40, 13)
        Me.LOdb.TabIndex = 8
        Me.LOdb.Text = "Adresa"
        '
        'BKopieSabl
        '
        Me.BKopieSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BKopieSabl.Location = New System.Drawing.Point(1322, 195)
        Me.BKopieSabl.Name = "BKopieSabl"
        Me.BKopieSabl.Size = New System.Drawing.Size(95, 23)
        Me.BKopieSabl.TabIndex = 20
        Me.BKopieSabl.Text = "Kopírovat"
        Me.BKopieSabl.UseVisualStyleBackColor = True
        '
        'BRenameSabl
        '
        Me.BRenameSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BRenameSabl.Location = New System.Drawing.Point(1322, 224)
        Me.BRenameSabl.Name = "BRenameSabl"
        Me.BRenameSabl.Size = New System.Drawing.Size(95, 23)
        Me.BRenameSabl.TabIndex = 21
        Me.BRenameSabl.Text = "Přejmenovat"
        Me.BRenameSabl.UseVisualStyleBackColor = True
        '
        'BDelSabl
        '
        Me.BDelSabl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BDelSabl.Location = New System.Drawing.Point(1322, 253)
        Me.BDelSabl.Name = "BDelSabl"
        Me.BDelSabl.Size = New System.Drawing.Size(95, 23)
        Me.BDelSabl.TabIndex = 22
        Me.BDelSabl.Text = "Smazat"
        Me.BDelSabl.UseVisualStyleBackColor = True
        '
        'BSaveImp
        '
        Me.BSaveImp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BSaveImp.Location = New System.Drawing.Point(1322, 282)
        Me.BSaveImp.Name = "BSaveImp"
        Me.BSaveImp.Size = New System.Drawing.Size(95, 23)
        Me.BSaveImp.TabIndex = 23
        Me.BSaveImp.Text = "Uložit šablonu"
        Me.BSaveImp.UseVisualStyleBackColor = True
        '
        'NUDCutRow
        '
        Me.NUDCutRow.Location = New System.Drawing.Point(131, 33)
        Me.NUDCutRow.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUDCutRow.Name = "NUDCutRow"
        Me.NUDCutRow.Size = New System.Drawing.Size(46, 20)
        Me.NUDCutRow.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(128, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Oříznout řádky na konci"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(155, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Vyberte/zadejte mázev šablony"
        '
        'CBSablona
        '
        Me.CBSablona.FormattingEnabled = True
        Me.CBSablona.Location = New System.Drawing.Point(167, 12)
        Me.CBSablona.Name = "CBSablona"
        Me.CBSablona.Size = New System.Drawing.Size(282, 21)
        Me.CBSablona.TabIndex = 0
        '
        'BAktualizovat
        '
        Me.BAktualizovat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAktualizovat.BackColor = System.Drawing.Color.GreenYellow
        Me.BAktualizovat.Location = New System.Drawing.Point(1212, 725)
        Me.BAktualizovat.Margin = New System.Windows.Forms.Padding(3, 3, 30, 3)
        Me.BAktualizovat.Name = "BAktualizovat"
        Me.BAktualizovat.Size = New System.Drawing.Size(96, 23)
        Me.BAktualizovat.TabIndex = 17
        Me.BAktualizovat.Text = "Aktualizovat"
        Me.BAktualizovat.UseVisualStyleBackColor = False
        '
        'Logo
        '
        Me.Logo.Image = My.Resources.Resources.logo_draralio_30x60pix
        Me.Logo.Location = New System.Drawing.Point(12, 5)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(60, 30)
        Me.Logo.TabIndex = 10
        Me.Logo.TabStop = False
        '
        'BOk
        '
        Me.BOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BOk.BackColor = System.Drawing.Color.PeachPuff
        Me.BOk.Image = My.Resources.Resources.konec02
        Me.BOk.Location = New System.Drawing.Point(1341, 725)
        Me.BOk.Name = "BOk"
        Me.BOk.Size = New System.Drawing.Size(94, 23)
        Me.BOk.TabIndex = 9
        Me.BOk.Text = "Konec"
        Me.BOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BOk.UseVisualStyleBackColor = False
        '
        'BNastav
        '
        Me.BNastav.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BNastav.Image = CType(resources.GetObject("BNastav.Image"), System.Drawing.Image)
        Me.BNastav.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BNastav.Location = New System.Drawing.Point(1341, 5)
        Me.BNastav.Name = "BNastav"
        Me.BNastav.Size = New System.Drawing.Size(93, 23)
        Me.BNastav.TabIndex = 0
        Me.BNastav.Text = "Nastavení"
        Me.BNastav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BNastav.UseVisualStyleBackColor = True
        '
        'BZalDatabase
        '
        Me.BZalDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BZalDatabase.BackColor = System.Drawing.Color.LemonChiffon
        Me.BZalDatabase.Enabled = False
        Me.BZalDatabase.Location = New System.Drawing.Point(1109, 725)
        Me.BZalDatabase.Name = "BZalDatabase"
        Me.BZalDatabase.Size = New System.Drawing.Size(97, 23)
        Me.BZalDatabase.TabIndex = 18
        Me.BZalDatabase.Text = "Provést zálohu"
        Me.BZalDatabase.UseVisualStyleBackColor = False
        '
        'BFirmy
        '
        Me.BFirmy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BFirmy.BackColor = System.Drawing.Color.LightCyan
        Me.BFirmy.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BFirmy.Location = New System.Drawing.Point(1240, 4)
        Me.BFirmy.Name = "BFirmy"
        Me.BFirmy.Size = New System.Drawing.Size(95, 24)
        Me.BFirmy.TabIndex = 39
        Me.BFirmy.Text = "Více firem"
        Me.BFirmy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BFirmy.UseVisualStyleBackColor = False
        '
        'GBZalKarty
        '
        Me.GBZalKarty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GBZalKarty.Controls.Add(Me.TBCenSkp)
        Me.GBZalKarty.Controls.Add(Me.ChBZalozKarty)
        Me.GBZalKarty.Controls.Add(Me.Label17)
        Me.GBZalKarty.Location = New System.Drawing.Point(460, 159)
        Me.GBZalKarty.Name = "GBZalKarty"
        Me.GBZalKarty.Size = New System.Drawing.Size(974, 48)
        Me.GBZalKarty.TabIndex = 61
        Me.GBZalKarty.TabStop = False
        Me.GBZalKarty.Text = "Založení karet"
        '
        'TBCenSkp
        '
        Me.TBCenSkp.Location = New System.Drawing.Point(363, 17)
        Me.TBCenSkp.Name = "TBCenSkp"
        Me.TBCenSkp.Size = New System.Drawing.Size(100, 20)
        Me.TBCenSkp.TabIndex = 18
        '
        'ChBZalozKarty
        '
        Me.ChBZalozKarty.AutoSize = True
        Me.ChBZalozKarty.Location = New System.Drawing.Point(8, 19)
        Me.ChBZalozKarty.Name = "ChBZalozKarty"
        Me.ChBZalozKarty.Size = New System.Drawing.Size(185, 17)
        Me.ChBZalozKarty.TabIndex = 19
        Me.ChBZalozKarty.Text = "Založit karty pro nenalezené kódy"
        Me.ChBZalozKarty.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(209, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(152, 13)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "Cenová skupina nových karet "
        '
        'Hlavni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(1446, 759)
        Me.Controls.Add(Me.GBZalKarty)
        Me.Controls.Add(Me.BFirmy)
        Me.Controls.Add(Me.BZalDatabase)
        Me.Controls.Add(Me.BAktualizovat)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GVData)
        Me.Controls.Add(Me.LPolozek)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GBImpSou)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.BOk)
        Me.Controls.Add(Me.BNastav)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Hlavni"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aktualizace skladových karet v2.5"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GBImpSou.ResumeLayout(False)
        Me.GBImpSou.PerformLayout()
        CType(Me.NUDPorList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDOdRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GBSablona.ResumeLayout(False)
        Me.GBSablona.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.NUDVP3Col, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVP2Col, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVP1Col, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVP3Length, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVP2Length, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVP1Length, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDSouvisOdkaz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDPodrobnyPopis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDShortName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDMJ2Koeficient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDMJ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDObjem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDHmotnost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDLimitMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDObr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDStrPopis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDVyrobce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDMJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDProdCena, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDNakCena, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDUprEan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDUprObjNazev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDUprNazev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NUDNazZas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDEANZas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDKodZas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDObjNaz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.NUDCenaZaMjProdej, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCelkem2SnizProdej, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCelkem0DPHProdej, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDDph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCelkemPlneDPHProdej, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCelkem1SnizProdej, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NUDCutRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBZalKarty.ResumeLayout(False)
        Me.GBZalKarty.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BNastav As Button
    Friend WithEvents OFD1 As OpenFileDialog
    Friend WithEvents BOk As Button
    Friend WithEvents Logo As PictureBox
    Friend WithEvents GBImpSou As GroupBox
    Friend WithEvents TBVybSou As TextBox
    Friend WithEvents BVybSou As Button
    Friend WithEvents LVybSou As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents RBCsv As RadioButton
    Friend WithEvents RBXlsAlter As RadioButton
    Friend WithEvents RBXls As RadioButton
    Friend WithEvents TBList As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CBKodovani As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents NUDOdRow As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents TBOddel As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents BLoadFile As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents LPolozek As Label
    Friend WithEvents GVData As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents NUDKodZas As NumericUpDown
    Friend WithEvents Ltxt1 As Label
    Friend WithEvents GBSablona As GroupBox
    Friend WithEvents NUDProdCena As NumericUpDown
    Friend WithEvents Ltxt7 As Label
    Friend WithEvents Ltxt2 As Label
    Friend WithEvents NUDEANZas As NumericUpDown
    Friend WithEvents Ltxt3 As Label
    Friend WithEvents NUDNazZas As NumericUpDown
    Friend WithEvents BSaveImp As Button
    Friend WithEvents BAktualizovat As Button
    Friend WithEvents CBSablona As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents NUDCutRow As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents BRenameSabl As Button
    Friend WithEvents BDelSabl As Button
    Friend WithEvents BKopieSabl As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents BAdresa As Button
    Friend WithEvents BSklad As Button
    Friend WithEvents CBSklad As ComboBox
    Friend WithEvents BAktAdrSkl As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents CBAdr As ComboBox
    Friend WithEvents LOdb As Label
    Friend WithEvents NUDMJ As NumericUpDown
    Friend WithEvents Ltxt5 As Label
    Friend WithEvents BZalDatabase As Button
    Friend WithEvents NUDNakCena As NumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents ChBSDphNak As CheckBox
    Friend WithEvents ChBSDphProd As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents NUDUprObjNazev As NumericUpDown
    Friend WithEvents Label14 As Label
    Friend WithEvents NUDUprNazev As NumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents NUDUprEan As NumericUpDown
    Friend WithEvents Label16 As Label
    Friend WithEvents NUDObjNaz As NumericUpDown
    Friend WithEvents RBXml As RadioButton
    Friend WithEvents BFirmy As Button
    Friend WithEvents CBFirma As ComboBox
    Friend WithEvents LFirma As Label
    Friend WithEvents NUDPorList As NumericUpDown
    Friend WithEvents Label31 As Label
    Friend WithEvents GBZalKarty As GroupBox
    Friend WithEvents TBCenSkp As TextBox
    Friend WithEvents ChBZalozKarty As CheckBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents NUDCelkem2SnizProdej As NumericUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents TBDphHigh As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents NUDCelkemPlneDPHProdej As NumericUpDown
    Friend WithEvents TBDph2 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TBDph1 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents NUDCelkem1SnizProdej As NumericUpDown
    Friend WithEvents TBDph0 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents NUDDph As NumericUpDown
    Friend WithEvents NUDCelkem0DPHProdej As NumericUpDown
    Friend WithEvents Label23 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents NUDCenaZaMjProdej As NumericUpDown
    Friend WithEvents Label28 As Label
    Friend WithEvents TBVybSouSabl As TextBox
    Friend WithEvents BVybSouSabl As Button
    Friend WithEvents Label29 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label33 As Label
    Friend WithEvents NUDStrPopis As NumericUpDown
    Friend WithEvents Label32 As Label
    Friend WithEvents NUDVyrobce As NumericUpDown
    Friend WithEvents Label34 As Label
    Friend WithEvents NUDObr As NumericUpDown
    Friend WithEvents Label36 As Label
    Friend WithEvents NUDHmotnost As NumericUpDown
    Friend WithEvents Label35 As Label
    Friend WithEvents NUDLimitMin As NumericUpDown
    Friend WithEvents Label37 As Label
    Friend WithEvents NUDObjem As NumericUpDown
    Friend WithEvents Label39 As Label
    Friend WithEvents NUDMJ2Koeficient As NumericUpDown
    Friend WithEvents Label38 As Label
    Friend WithEvents NUDMJ2 As NumericUpDown
    Friend WithEvents TBObrPath As TextBox
    Friend WithEvents BObrPath As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents FBD As FolderBrowserDialog
    Friend WithEvents TBElementRepeatName As TextBox
    Friend WithEvents LRepeatElName As Label
    Friend WithEvents TBElementRepeat As TextBox
    Friend WithEvents LRepeatEl As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents NUDNote As NumericUpDown
    Friend WithEvents NUDText As NumericUpDown
    Friend WithEvents Label41 As Label
    Friend WithEvents NUDShortName As NumericUpDown
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents NUDPodrobnyPopis As NumericUpDown
    Friend WithEvents Label45 As Label
    Friend WithEvents NUDSouvisOdkaz As NumericUpDown
    Friend WithEvents NUDVP3Col As NumericUpDown
    Friend WithEvents NUDVP2Col As NumericUpDown
    Friend WithEvents Label49 As Label
    Friend WithEvents NUDVP1Col As NumericUpDown
    Friend WithEvents TBVP3 As TextBox
    Friend WithEvents NUDVP3Length As NumericUpDown
    Friend WithEvents TBVP2 As TextBox
    Friend WithEvents NUDVP2Length As NumericUpDown
    Friend WithEvents TBVP1 As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents NUDVP1Length As NumericUpDown
    Friend WithEvents Label46 As Label
End Class
