Partial Class LedgerSearchForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerSearchForm))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnHozonSakujo = New System.Windows.Forms.Button
        Me.btnHozonUwagaki = New System.Windows.Forms.Button
        Me.btnHozonNamae = New System.Windows.Forms.Button
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.tab1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblSyukeiType = New System.Windows.Forms.Label
        Me.chkSouGokeiOn = New MiteRio.Ctl_ColorCheck
        Me.Label52 = New System.Windows.Forms.Label
        Me.lblLineCount = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkGokeiOn3 = New MiteRio.Ctl_ColorCheck
        Me.chkGokeiOn2 = New MiteRio.Ctl_ColorCheck
        Me.chkGokeiOn1 = New MiteRio.Ctl_ColorCheck
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.pnlTab2 = New System.Windows.Forms.Panel
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel
        Me.lblKoumokuGoukei = New System.Windows.Forms.Label
        Me.btnDelColumn = New System.Windows.Forms.Button
        Me.Label49 = New System.Windows.Forms.Label
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView
        Me.btnMoveLeft = New System.Windows.Forms.Button
        Me.btnAddColumn = New System.Windows.Forms.Button
        Me.btnMoveRight = New System.Windows.Forms.Button
        Me.btnSelectOutput = New System.Windows.Forms.Button
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.pnlTab1 = New System.Windows.Forms.Panel
        Me.chkGetFuriTe = New MiteRio.Ctl_ColorCheck
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.pnlTorihiki = New System.Windows.Forms.Panel
        Me.radTorihikiFuri = New MiteRio.Ctl_ColorRadio
        Me.radTorihikiAll = New MiteRio.Ctl_ColorRadio
        Me.radTorihikiKake = New MiteRio.Ctl_ColorRadio
        Me.radTorihikiMae = New MiteRio.Ctl_ColorRadio
        Me.Label22 = New System.Windows.Forms.Label
        Me.pnlMark = New System.Windows.Forms.Panel
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio
        Me.radMarkNasi = New MiteRio.Ctl_ColorRadio
        Me.radMarkAri = New MiteRio.Ctl_ColorRadio
        Me.Label55 = New System.Windows.Forms.Label
        Me.cboKoza = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtTegYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtTegNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton
        Me.txtTegNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton
        Me.txtTegYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.lblTukaCd_Title = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtMihaKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboDenkuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblInpmanRm = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblTekiyouHukumu = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtTekiyou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTekiyouTitle = New System.Windows.Forms.Label
        Me.txtMihaKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtSimeYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label
        Me.txtSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSihskRm = New System.Windows.Forms.Label
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblBukaRm = New System.Windows.Forms.Label
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtTukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblIriSurTitle = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.pnlTab3 = New System.Windows.Forms.Panel
        Me.lblGaikokuFl_Title = New System.Windows.Forms.Label
        Me.chkGaikoku_Soto = New MiteRio.Ctl_ColorCheck
        Me.chkGaikoku_Uti = New MiteRio.Ctl_ColorCheck
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSirBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSirBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.txtSirBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSirBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label74 = New System.Windows.Forms.Label
        Me.lblSirTanRm = New System.Windows.Forms.Label
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirBukaRm = New System.Windows.Forms.Label
        Me.txtTokSime = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label63 = New System.Windows.Forms.Label
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirBnrNm1 = New System.Windows.Forms.Label
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm5 = New System.Windows.Forms.Label
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm4 = New System.Windows.Forms.Label
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm3 = New System.Windows.Forms.Label
        Me.txtSirBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskKbnNm2 = New System.Windows.Forms.Label
        Me.cboSirJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtSirBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskKbnNm1 = New System.Windows.Forms.Label
        Me.txtSirTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.pnl6 = New System.Windows.Forms.Panel
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnShowDesignXls = New System.Windows.Forms.Button
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemToLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItemToRight = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItemChange = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtDataStartLine = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtPageRowCount = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        Me.pnlKoumokuGoukei.SuspendLayout()
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTorihiki.SuspendLayout()
        Me.pnlMark.SuspendLayout()
        CType(Me.cboKoza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMihaKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMihaKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.pnlTab3.SuspendLayout()
        CType(Me.txtSirBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSirJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.pnl6.SuspendLayout()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Controls.Add(Me.btnHozonSakujo)
        Me.Panel1.Controls.Add(Me.btnHozonUwagaki)
        Me.Panel1.Controls.Add(Me.btnHozonNamae)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(828, 43)
        Me.Panel1.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJoken.DropDown.AllowResize = False
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(89, 10)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {CType(System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys)}, New Object() {CType(Me.cboJoken, Object)}, New String() {"SwitchDropDown"}))
        Me.cboJoken.Size = New System.Drawing.Size(269, 19)
        Me.cboJoken.TabIndex = 0
        '
        'btnHozonSakujo
        '
        Me.btnHozonSakujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonSakujo.ForeColor = System.Drawing.Color.White
        Me.btnHozonSakujo.Location = New System.Drawing.Point(647, 7)
        Me.btnHozonSakujo.Name = "btnHozonSakujo"
        Me.btnHozonSakujo.Size = New System.Drawing.Size(85, 25)
        Me.btnHozonSakujo.TabIndex = 3
        Me.btnHozonSakujo.Text = "削除(&D)"
        Me.btnHozonSakujo.UseVisualStyleBackColor = False
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonUwagaki.ForeColor = System.Drawing.Color.White
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(364, 7)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(107, 25)
        Me.btnHozonUwagaki.TabIndex = 1
        Me.btnHozonUwagaki.Text = "上書保存(&S)"
        Me.btnHozonUwagaki.UseVisualStyleBackColor = False
        '
        'btnHozonNamae
        '
        Me.btnHozonNamae.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonNamae.ForeColor = System.Drawing.Color.White
        Me.btnHozonNamae.Location = New System.Drawing.Point(475, 7)
        Me.btnHozonNamae.Name = "btnHozonNamae"
        Me.btnHozonNamae.Size = New System.Drawing.Size(168, 25)
        Me.btnHozonNamae.TabIndex = 2
        Me.btnHozonNamae.Text = "名前を付けて保存(&A)"
        Me.btnHozonNamae.UseVisualStyleBackColor = False
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.Location = New System.Drawing.Point(98, 13)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(222, 17)
        Me.chkKaiPage.TabIndex = 0
        Me.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする"
        Me.chkKaiPage.UseVisualStyleBackColor = True
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(93, 64)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboKey3, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {CType(System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys)}, New Object() {CType(Me.cboKey3, Object)}, New String() {"SwitchDropDown"}))
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 4
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(93, 43)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 2
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(93, 22)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(120, 19)
        Me.cboKey1.TabIndex = 0
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Location = New System.Drawing.Point(5, 49)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(811, 300)
        Me.tab1.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(803, 273)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "全般"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblSyukeiType)
        Me.Panel2.Controls.Add(Me.chkSouGokeiOn)
        Me.Panel2.Controls.Add(Me.Label52)
        Me.Panel2.Controls.Add(Me.lblLineCount)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Controls.Add(Me.cboKey3)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.cboKey2)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.cboKey1)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.chkGokeiOn3)
        Me.Panel2.Controls.Add(Me.chkGokeiOn2)
        Me.Panel2.Controls.Add(Me.chkGokeiOn1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(797, 267)
        Me.Panel2.TabIndex = 1
        '
        'lblSyukeiType
        '
        Me.lblSyukeiType.AutoSize = True
        Me.lblSyukeiType.Location = New System.Drawing.Point(98, 97)
        Me.lblSyukeiType.Name = "lblSyukeiType"
        Me.lblSyukeiType.Size = New System.Drawing.Size(49, 13)
        Me.lblSyukeiType.TabIndex = 43
        Me.lblSyukeiType.Text = "明細表"
        '
        'chkSouGokeiOn
        '
        Me.chkSouGokeiOn.AutoSize = True
        Me.chkSouGokeiOn.Location = New System.Drawing.Point(98, 140)
        Me.chkSouGokeiOn.Name = "chkSouGokeiOn"
        Me.chkSouGokeiOn.Size = New System.Drawing.Size(82, 17)
        Me.chkSouGokeiOn.TabIndex = 8
        Me.chkSouGokeiOn.Text = "表示する"
        Me.chkSouGokeiOn.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.Location = New System.Drawing.Point(15, 138)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(77, 19)
        Me.Label52.TabIndex = 41
        Me.Label52.Text = "総合計"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLineCount
        '
        Me.lblLineCount.AutoSize = True
        Me.lblLineCount.Location = New System.Drawing.Point(98, 119)
        Me.lblLineCount.Name = "lblLineCount"
        Me.lblLineCount.Size = New System.Drawing.Size(63, 13)
        Me.lblLineCount.TabIndex = 7
        Me.lblLineCount.Text = "１行形式"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(15, 116)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 19)
        Me.Label50.TabIndex = 32
        Me.Label50.Text = "出力形式"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(15, 94)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 19)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "集計タイプ"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(15, 64)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "並べ替え"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(15, 43)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "並べ替え"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(15, 22)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "並べ替え"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGokeiOn3
        '
        Me.chkGokeiOn3.AutoSize = True
        Me.chkGokeiOn3.Location = New System.Drawing.Point(219, 66)
        Me.chkGokeiOn3.Name = "chkGokeiOn3"
        Me.chkGokeiOn3.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn3.TabIndex = 5
        Me.chkGokeiOn3.Text = "合計表示"
        Me.chkGokeiOn3.UseVisualStyleBackColor = True
        '
        'chkGokeiOn2
        '
        Me.chkGokeiOn2.AutoSize = True
        Me.chkGokeiOn2.Location = New System.Drawing.Point(219, 45)
        Me.chkGokeiOn2.Name = "chkGokeiOn2"
        Me.chkGokeiOn2.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn2.TabIndex = 3
        Me.chkGokeiOn2.Text = "合計表示"
        Me.chkGokeiOn2.UseVisualStyleBackColor = True
        '
        'chkGokeiOn1
        '
        Me.chkGokeiOn1.AutoSize = True
        Me.chkGokeiOn1.Location = New System.Drawing.Point(219, 24)
        Me.chkGokeiOn1.Name = "chkGokeiOn1"
        Me.chkGokeiOn1.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn1.TabIndex = 1
        Me.chkGokeiOn1.Text = "合計表示"
        Me.chkGokeiOn1.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.pnlTab2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(803, 273)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "出力項目選択"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.pnlKoumokuGoukei)
        Me.pnlTab2.Controls.Add(Me.btnDelColumn)
        Me.pnlTab2.Controls.Add(Me.Label49)
        Me.pnlTab2.Controls.Add(Me.spdOutputItem)
        Me.pnlTab2.Controls.Add(Me.btnMoveLeft)
        Me.pnlTab2.Controls.Add(Me.btnAddColumn)
        Me.pnlTab2.Controls.Add(Me.btnMoveRight)
        Me.pnlTab2.Controls.Add(Me.btnSelectOutput)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab2.TabIndex = 1
        '
        'pnlKoumokuGoukei
        '
        Me.pnlKoumokuGoukei.BackColor = System.Drawing.Color.Gray
        Me.pnlKoumokuGoukei.Controls.Add(Me.lblKoumokuGoukei)
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(267, 229)
        Me.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei"
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(427, 100)
        Me.pnlKoumokuGoukei.TabIndex = 2
        Me.pnlKoumokuGoukei.Visible = False
        '
        'lblKoumokuGoukei
        '
        Me.lblKoumokuGoukei.ForeColor = System.Drawing.Color.White
        Me.lblKoumokuGoukei.Location = New System.Drawing.Point(3, 24)
        Me.lblKoumokuGoukei.Name = "lblKoumokuGoukei"
        Me.lblKoumokuGoukei.Size = New System.Drawing.Size(245, 13)
        Me.lblKoumokuGoukei.TabIndex = 0
        Me.lblKoumokuGoukei.Text = "合計表は出力項目の選択はできません"
        Me.lblKoumokuGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDelColumn
        '
        Me.btnDelColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelColumn.ForeColor = System.Drawing.Color.White
        Me.btnDelColumn.Location = New System.Drawing.Point(603, 148)
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnDelColumn.TabIndex = 4
        Me.btnDelColumn.Text = "列を削除(&K)"
        Me.btnDelColumn.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(15, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(651, 13)
        Me.Label49.TabIndex = 3
        Me.Label49.Text = "出力項目を変更する場合は変更したい場所を選択して「出力項目変更」ボタンをクリックしてください"
        '
        'spdOutputItem
        '
        Me.spdOutputItem.AccessibleDescription = "spdOutputItem, Shteet2, Row 0, Column 0, "
        Me.spdOutputItem.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdOutputItem.Location = New System.Drawing.Point(9, 50)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        Me.spdOutputItem.Size = New System.Drawing.Size(699, 87)
        Me.spdOutputItem.TabIndex = 0
        Me.spdOutputItem.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdOutputItem.ActiveSheetIndex = 1
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet1.ColumnCount = 1
        Me.spdOutputItem_Sheet1.RowCount = 1
        Me.spdOutputItem_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.DefaultStyle.CellType = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet1.DefaultStyle.Renderer = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.Protect = True
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.RowHeader.Visible = False
        Me.spdOutputItem_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.SheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "Sheet2"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet2.ColumnCount = 1
        Me.spdOutputItem_Sheet2.RowCount = 2
        Me.spdOutputItem_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdOutputItem_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.DefaultStyle.CellType = TextCellType2
        Me.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet2.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet2.DefaultStyle.Renderer = TextCellType2
        Me.spdOutputItem_Sheet2.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdOutputItem_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.Protect = True
        Me.spdOutputItem_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdOutputItem_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Visible = False
        Me.spdOutputItem_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLeft.ForeColor = System.Drawing.Color.White
        Me.btnMoveLeft.Location = New System.Drawing.Point(165, 148)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveLeft.TabIndex = 1
        Me.btnMoveLeft.Text = "<　列を左へ移動(&L)"
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'btnAddColumn
        '
        Me.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddColumn.ForeColor = System.Drawing.Color.White
        Me.btnAddColumn.Location = New System.Drawing.Point(497, 148)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnAddColumn.TabIndex = 1
        Me.btnAddColumn.Text = "列を追加(&T)"
        Me.btnAddColumn.UseVisualStyleBackColor = False
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveRight.ForeColor = System.Drawing.Color.White
        Me.btnMoveRight.Location = New System.Drawing.Point(322, 148)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveRight.TabIndex = 1
        Me.btnMoveRight.Text = "列を右へ移動(&R) ＞"
        Me.btnMoveRight.UseVisualStyleBackColor = False
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectOutput.ForeColor = System.Drawing.Color.White
        Me.btnSelectOutput.Location = New System.Drawing.Point(18, 142)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(131, 36)
        Me.btnSelectOutput.TabIndex = 1
        Me.btnSelectOutput.Text = "出力項目変更(&C)"
        Me.btnSelectOutput.UseVisualStyleBackColor = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlTab1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(803, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "伝票情報"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.chkGetFuriTe)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdTo)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label18)
        Me.pnlTab1.Controls.Add(Me.Label26)
        Me.pnlTab1.Controls.Add(Me.pnlTorihiki)
        Me.pnlTab1.Controls.Add(Me.Label22)
        Me.pnlTab1.Controls.Add(Me.pnlMark)
        Me.pnlTab1.Controls.Add(Me.Label55)
        Me.pnlTab1.Controls.Add(Me.cboKoza)
        Me.pnlTab1.Controls.Add(Me.Label10)
        Me.pnlTab1.Controls.Add(Me.Label36)
        Me.pnlTab1.Controls.Add(Me.Label11)
        Me.pnlTab1.Controls.Add(Me.Label12)
        Me.pnlTab1.Controls.Add(Me.txtTegYmdTo)
        Me.pnlTab1.Controls.Add(Me.txtTegNoFr)
        Me.pnlTab1.Controls.Add(Me.txtDenNoFr)
        Me.pnlTab1.Controls.Add(Me.txtTegNoTo)
        Me.pnlTab1.Controls.Add(Me.txtBikou)
        Me.pnlTab1.Controls.Add(Me.txtDenNoTo)
        Me.pnlTab1.Controls.Add(Me.txtTegYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label6)
        Me.pnlTab1.Controls.Add(Me.Label82)
        Me.pnlTab1.Controls.Add(Me.lblTukaCd_Title)
        Me.pnlTab1.Controls.Add(Me.Label15)
        Me.pnlTab1.Controls.Add(Me.Label23)
        Me.pnlTab1.Controls.Add(Me.txtMihaKinTo)
        Me.pnlTab1.Controls.Add(Me.txtKinTo)
        Me.pnlTab1.Controls.Add(Me.Label16)
        Me.pnlTab1.Controls.Add(Me.Label8)
        Me.pnlTab1.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab1.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab1.Controls.Add(Me.Label19)
        Me.pnlTab1.Controls.Add(Me.Label9)
        Me.pnlTab1.Controls.Add(Me.txtInpman)
        Me.pnlTab1.Controls.Add(Me.Label17)
        Me.pnlTab1.Controls.Add(Me.Label13)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab1.Controls.Add(Me.Label5)
        Me.pnlTab1.Controls.Add(Me.Label20)
        Me.pnlTab1.Controls.Add(Me.Label33)
        Me.pnlTab1.Controls.Add(Me.txtTekiyou)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab1.Controls.Add(Me.txtMihaKinFr)
        Me.pnlTab1.Controls.Add(Me.txtKinFr)
        Me.pnlTab1.Controls.Add(Me.Label14)
        Me.pnlTab1.Controls.Add(Me.txtSimeYmd)
        Me.pnlTab1.Controls.Add(Me.lblTanRm)
        Me.pnlTab1.Controls.Add(Me.txtSihskCd)
        Me.pnlTab1.Controls.Add(Me.txtTokskCd)
        Me.pnlTab1.Controls.Add(Me.cboJigyou)
        Me.pnlTab1.Controls.Add(Me.Label24)
        Me.pnlTab1.Controls.Add(Me.lblBukaRm)
        Me.pnlTab1.Controls.Add(Me.txtBukaCd)
        Me.pnlTab1.Controls.Add(Me.Label7)
        Me.pnlTab1.Controls.Add(Me.lblSihskRm)
        Me.pnlTab1.Controls.Add(Me.Label25)
        Me.pnlTab1.Controls.Add(Me.txtTukaCd)
        Me.pnlTab1.Controls.Add(Me.lblTokskRm)
        Me.pnlTab1.Controls.Add(Me.txtTanCd)
        Me.pnlTab1.Controls.Add(Me.Label3)
        Me.pnlTab1.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab1.TabIndex = 0
        '
        'chkGetFuriTe
        '
        Me.chkGetFuriTe.AutoSize = True
        Me.chkGetFuriTe.Checked = True
        Me.chkGetFuriTe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGetFuriTe.Location = New System.Drawing.Point(214, 150)
        Me.chkGetFuriTe.Name = "chkGetFuriTe"
        Me.chkGetFuriTe.Size = New System.Drawing.Size(166, 17)
        Me.chkGetFuriTe.TabIndex = 14
        Me.chkGetFuriTe.Text = "振込手数料を取得する"
        Me.chkGetFuriTe.UseVisualStyleBackColor = True
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(641, 111)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtChgYmdTo.TabIndex = 12
        Me.txtChgYmdTo.Value = New Date(2010, 7, 7, 10, 12, 13, 0)
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(509, 111)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtChgYmdFr.TabIndex = 11
        Me.txtChgYmdFr.Value = New Date(2010, 7, 7, 10, 12, 16, 0)
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(432, 111)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 19)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "更新日"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(614, 114)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "～"
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiFuri)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiMae)
        Me.pnlTorihiki.Location = New System.Drawing.Point(510, 66)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 7
        '
        'radTorihikiFuri
        '
        Me.radTorihikiFuri.AutoSize = True
        Me.radTorihikiFuri.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiFuri.Location = New System.Drawing.Point(195, 1)
        Me.radTorihikiFuri.Name = "radTorihikiFuri"
        Me.radTorihikiFuri.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiFuri.TabIndex = 0
        Me.radTorihikiFuri.TabStop = True
        Me.radTorihikiFuri.Text = "振替"
        Me.radTorihikiFuri.UseVisualStyleBackColor = False
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(11, 1)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiAll.TabIndex = 0
        Me.radTorihikiAll.TabStop = True
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(77, 1)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(39, 17)
        Me.radTorihikiKake.TabIndex = 1
        Me.radTorihikiKake.TabStop = True
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiMae
        '
        Me.radTorihikiMae.AutoSize = True
        Me.radTorihikiMae.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiMae.Location = New System.Drawing.Point(129, 1)
        Me.radTorihikiMae.Name = "radTorihikiMae"
        Me.radTorihikiMae.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiMae.TabIndex = 2
        Me.radTorihikiMae.TabStop = True
        Me.radTorihikiMae.Text = "前払"
        Me.radTorihikiMae.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(432, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(77, 19)
        Me.Label22.TabIndex = 35
        Me.Label22.Text = "取引対象"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radMarkAll)
        Me.pnlMark.Controls.Add(Me.radMarkNasi)
        Me.pnlMark.Controls.Add(Me.radMarkAri)
        Me.pnlMark.Location = New System.Drawing.Point(84, 237)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 25
        '
        'radMarkAll
        '
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 0
        Me.radMarkAll.TabStop = True
        Me.radMarkAll.Text = "全て"
        Me.radMarkAll.UseVisualStyleBackColor = True
        '
        'radMarkNasi
        '
        Me.radMarkNasi.AutoSize = True
        Me.radMarkNasi.Location = New System.Drawing.Point(154, 1)
        Me.radMarkNasi.Name = "radMarkNasi"
        Me.radMarkNasi.Size = New System.Drawing.Size(53, 17)
        Me.radMarkNasi.TabIndex = 2
        Me.radMarkNasi.TabStop = True
        Me.radMarkNasi.Text = "なし"
        Me.radMarkNasi.UseVisualStyleBackColor = True
        '
        'radMarkAri
        '
        Me.radMarkAri.AutoSize = True
        Me.radMarkAri.Location = New System.Drawing.Point(85, 1)
        Me.radMarkAri.Name = "radMarkAri"
        Me.radMarkAri.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAri.TabIndex = 1
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(643, 196)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "を含む"
        '
        'cboKoza
        '
        Me.cboKoza.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKoza.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKoza.DropDown.AllowResize = False
        Me.cboKoza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKoza.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKoza.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKoza.ListHeaderPane.Visible = False
        Me.cboKoza.Location = New System.Drawing.Point(510, 148)
        Me.cboKoza.Name = "cboKoza"
        Me.cboKoza.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKoza.Size = New System.Drawing.Size(228, 19)
        Me.cboKoza.TabIndex = 15
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(7, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "伝票No"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(7, 237)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(187, 174)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "～"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(187, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "～"
        '
        'txtTegYmdTo
        '
        Me.txtTegYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTegYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTegYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTegYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTegYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegYmdTo.Location = New System.Drawing.Point(641, 171)
        Me.txtTegYmdTo.Name = "txtTegYmdTo"
        Me.txtTegYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtTegYmdTo.orgMaxValue = "9999/12/31"
        Me.txtTegYmdTo.orgMinValue = "0001/01/01"
        Me.txtTegYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTegYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTegYmdTo.TabIndex = 19
        Me.txtTegYmdTo.Value = New Date(2010, 7, 7, 10, 14, 10, 0)
        '
        'txtTegNoFr
        '
        Me.txtTegNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTegNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTegNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTegNoFr.BackColor = System.Drawing.Color.White
        Me.txtTegNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTegNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTegNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTegNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtTegNoFr.Format = "9"
        Me.txtTegNoFr.HighlightText = True
        Me.txtTegNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegNoFr.Location = New System.Drawing.Point(84, 171)
        Me.txtTegNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTegNoFr.Name = "txtTegNoFr"
        Me.txtTegNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTegNoFr.TabIndex = 16
        Me.txtTegNoFr.Text = "123456789"
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoFr.BackColor = System.Drawing.Color.White
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoFr.Format = "9"
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoFr.Location = New System.Drawing.Point(84, 22)
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtDenNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoFr.TabIndex = 0
        Me.txtDenNoFr.Text = "123456789"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'txtTegNoTo
        '
        Me.txtTegNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTegNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTegNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTegNoTo.BackColor = System.Drawing.Color.White
        Me.txtTegNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTegNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTegNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTegNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtTegNoTo.Format = "9"
        Me.txtTegNoTo.HighlightText = True
        Me.txtTegNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegNoTo.Location = New System.Drawing.Point(211, 171)
        Me.txtTegNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTegNoTo.Name = "txtTegNoTo"
        Me.txtTegNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTegNoTo.TabIndex = 17
        Me.txtTegNoTo.Text = "123456789"
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(510, 193)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(126, 19)
        Me.txtBikou.TabIndex = 22
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoTo.BackColor = System.Drawing.Color.White
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoTo.Format = "9"
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoTo.Location = New System.Drawing.Point(211, 22)
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtDenNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoTo.TabIndex = 1
        Me.txtDenNoTo.Text = "123456789"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'txtTegYmdFr
        '
        Me.txtTegYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTegYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTegYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTegYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTegYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegYmdFr.Location = New System.Drawing.Point(509, 171)
        Me.txtTegYmdFr.Name = "txtTegYmdFr"
        Me.txtTegYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtTegYmdFr.orgMaxValue = "9999/12/31"
        Me.txtTegYmdFr.orgMinValue = "0001/01/01"
        Me.txtTegYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTegYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTegYmdFr.TabIndex = 18
        Me.txtTegYmdFr.Value = New Date(2010, 7, 7, 10, 14, 11, 0)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(7, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(432, 193)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 1
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTukaCd_Title
        '
        Me.lblTukaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTukaCd_Title.Location = New System.Drawing.Point(432, 88)
        Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
        Me.lblTukaCd_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblTukaCd_Title.TabIndex = 0
        Me.lblTukaCd_Title.Text = "通貨"
        Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTukaCd_Title.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(432, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 148)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMihaKinTo
        '
        Me.txtMihaKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMihaKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMihaKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMihaKinTo.HighlightText = True
        Me.txtMihaKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMihaKinTo.Location = New System.Drawing.Point(211, 215)
        Me.txtMihaKinTo.Name = "txtMihaKinTo"
        Me.txtMihaKinTo.orgDisableArrowKeys = False
        Me.txtMihaKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtMihaKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtMihaKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtMihaKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtMihaKinTo.TabIndex = 24
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(211, 193)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(223, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "部課"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(432, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "支払締日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 148)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 13
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(145, 114)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblInpmanRm.TabIndex = 17
        Me.lblInpmanRm.Text = "入力者略名"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(432, 237)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 19)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "相殺得意先"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(7, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "支払先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(84, 111)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpman.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.txtInpman.TabIndex = 10
        Me.txtInpman.Text = "1234"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(13, 135)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 13)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "明細情報"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "基本情報"
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(238, 92)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTekiyouHukumu.TabIndex = 15
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(614, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "～"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(187, 218)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(21, 13)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "～"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(187, 196)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "～"
        '
        'txtTekiyou
        '
        Me.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(84, 89)
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(126, 19)
        Me.txtTekiyou.TabIndex = 8
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(7, 89)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 0
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMihaKinFr
        '
        Me.txtMihaKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMihaKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMihaKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMihaKinFr.HighlightText = True
        Me.txtMihaKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMihaKinFr.Location = New System.Drawing.Point(84, 215)
        Me.txtMihaKinFr.Name = "txtMihaKinFr"
        Me.txtMihaKinFr.orgDisableArrowKeys = False
        Me.txtMihaKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtMihaKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtMihaKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtMihaKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtMihaKinFr.TabIndex = 23
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(84, 193)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(7, 111)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "入力者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(510, 22)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmd.TabIndex = 2
        Me.txtSimeYmd.Value = New Date(2010, 7, 7, 10, 14, 11, 0)
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(575, 47)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 8
        Me.lblTanRm.Text = "担当略名"
        '
        'txtSihskCd
        '
        Me.txtSihskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSihskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSihskCd.Format = "Aa9#"
        Me.txtSihskCd.HighlightText = True
        Me.txtSihskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCd.Location = New System.Drawing.Point(84, 66)
        Me.txtSihskCd.MaxLength = 14
        Me.txtSihskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCd.Name = "txtSihskCd"
        Me.txtSihskCd.orgInvalidCdClear = False
        Me.txtSihskCd.orgLabelNm1 = Nothing
        Me.txtSihskCd.orgLabelNm2 = Nothing
        Me.txtSihskCd.orgLabelRm = Me.lblSihskRm
        Me.txtSihskCd.orgNeedKeyDownSansyo = True
        Me.txtSihskCd.orgNeedValidCheck = True
        Me.txtSihskCd.orgNeedZaikoYou = False
        Me.txtSihskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCd.TabIndex = 6
        Me.txtSihskCd.Text = "12345678901234"
        '
        'lblSihskRm
        '
        Me.lblSihskRm.AutoSize = True
        Me.lblSihskRm.Location = New System.Drawing.Point(211, 69)
        Me.lblSihskRm.Name = "lblSihskRm"
        Me.lblSihskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSihskRm.TabIndex = 8
        Me.lblSihskRm.Text = "支払先略名"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(510, 237)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 26
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(643, 240)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskRm.TabIndex = 8
        Me.lblTokskRm.Text = "得意先略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(84, 44)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(432, 148)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "口座"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(358, 47)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(301, 44)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = True
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 4
        Me.txtBukaCd.Text = "1234"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(432, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "手形期日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 171)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "手形No"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTukaCd
        '
        Me.txtTukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTukaCd.Format = "Aa9#"
        Me.txtTukaCd.HighlightText = True
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.Location = New System.Drawing.Point(510, 88)
        Me.txtTukaCd.MaxLength = 3
        Me.txtTukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.orgInvalidCdClear = True
        Me.txtTukaCd.orgLabelNm1 = Nothing
        Me.txtTukaCd.orgLabelNm2 = Nothing
        Me.txtTukaCd.orgLabelRm = Nothing
        Me.txtTukaCd.orgNeedKeyDownSansyo = True
        Me.txtTukaCd.orgNeedValidCheck = True
        Me.txtTukaCd.orgNeedZaikoYou = False
        Me.txtTukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTukaCd.TabIndex = 9
        Me.txtTukaCd.Text = "123"
        Me.txtTukaCd.Visible = False
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(511, 44)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 5
        Me.txtTanCd.Text = "1234"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 215)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "内未払額"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(7, 193)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 1
        Me.lblIriSurTitle.Text = "支払額"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(803, 273)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "マスタ情報"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.lblGaikokuFl_Title)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Soto)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Uti)
        Me.pnlTab3.Controls.Add(Me.Label47)
        Me.pnlTab3.Controls.Add(Me.Label4)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd3)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd2)
        Me.pnlTab3.Controls.Add(Me.Label31)
        Me.pnlTab3.Controls.Add(Me.Label48)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd5)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd4)
        Me.pnlTab3.Controls.Add(Me.Label74)
        Me.pnlTab3.Controls.Add(Me.lblSirTanRm)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn1)
        Me.pnlTab3.Controls.Add(Me.lblSirBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtTokSime)
        Me.pnlTab3.Controls.Add(Me.Label63)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn2)
        Me.pnlTab3.Controls.Add(Me.lblSirBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn3)
        Me.pnlTab3.Controls.Add(Me.lblSirskKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn4)
        Me.pnlTab3.Controls.Add(Me.lblSirskKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn5)
        Me.pnlTab3.Controls.Add(Me.lblSirskKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblSirskKbnNm2)
        Me.pnlTab3.Controls.Add(Me.cboSirJigyou)
        Me.pnlTab3.Controls.Add(Me.txtSirBukaCd)
        Me.pnlTab3.Controls.Add(Me.lblSirskKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtSirTanCd)
        Me.pnlTab3.Controls.Add(Me.Label43)
        Me.pnlTab3.Controls.Add(Me.Label38)
        Me.pnlTab3.Controls.Add(Me.Label44)
        Me.pnlTab3.Controls.Add(Me.Label39)
        Me.pnlTab3.Controls.Add(Me.Label45)
        Me.pnlTab3.Controls.Add(Me.Label40)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(0, 0)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(803, 273)
        Me.pnlTab3.TabIndex = 19
        '
        'lblGaikokuFl_Title
        '
        Me.lblGaikokuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikokuFl_Title.Location = New System.Drawing.Point(16, 140)
        Me.lblGaikokuFl_Title.Name = "lblGaikokuFl_Title"
        Me.lblGaikokuFl_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaikokuFl_Title.TabIndex = 56
        Me.lblGaikokuFl_Title.Text = "国内/海外"
        Me.lblGaikokuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGaikoku_Soto
        '
        Me.chkGaikoku_Soto.AutoSize = True
        Me.chkGaikoku_Soto.Checked = True
        Me.chkGaikoku_Soto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Soto.Location = New System.Drawing.Point(157, 142)
        Me.chkGaikoku_Soto.Name = "chkGaikoku_Soto"
        Me.chkGaikoku_Soto.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Soto.TabIndex = 55
        Me.chkGaikoku_Soto.Text = "海外"
        Me.chkGaikoku_Soto.UseVisualStyleBackColor = True
        '
        'chkGaikoku_Uti
        '
        Me.chkGaikoku_Uti.AutoSize = True
        Me.chkGaikoku_Uti.Checked = True
        Me.chkGaikoku_Uti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Uti.Location = New System.Drawing.Point(97, 142)
        Me.chkGaikoku_Uti.Name = "chkGaikoku_Uti"
        Me.chkGaikoku_Uti.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Uti.TabIndex = 54
        Me.chkGaikoku_Uti.Text = "国内"
        Me.chkGaikoku_Uti.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(577, 58)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(147, 13)
        Me.Label47.TabIndex = 51
        Me.Label47.Text = "分類名ＫＱ６７８９０"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(361, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd3
        '
        Me.txtSirBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnrCd3.Format = "Aa9#"
        Me.txtSirBnrCd3.HighlightText = True
        Me.txtSirBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd3.Location = New System.Drawing.Point(517, 55)
        Me.txtSirBnrCd3.MaxLength = 4
        Me.txtSirBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd3.Name = "txtSirBnrCd3"
        Me.txtSirBnrCd3.orgInvalidCdClear = True
        Me.txtSirBnrCd3.orgLabelNm1 = Nothing
        Me.txtSirBnrCd3.orgLabelNm2 = Nothing
        Me.txtSirBnrCd3.orgLabelRm = Me.Label47
        Me.txtSirBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd3.orgNeedValidCheck = True
        Me.txtSirBnrCd3.orgNeedZaikoYou = False
        Me.txtSirBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.txtSirBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd3.TabIndex = 7
        Me.txtSirBnrCd3.Text = "1234"
        '
        'txtSirBnrCd2
        '
        Me.txtSirBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnrCd2.Format = "Aa9#"
        Me.txtSirBnrCd2.HighlightText = True
        Me.txtSirBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd2.Location = New System.Drawing.Point(301, 55)
        Me.txtSirBnrCd2.MaxLength = 4
        Me.txtSirBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd2.Name = "txtSirBnrCd2"
        Me.txtSirBnrCd2.orgInvalidCdClear = True
        Me.txtSirBnrCd2.orgLabelNm1 = Nothing
        Me.txtSirBnrCd2.orgLabelNm2 = Nothing
        Me.txtSirBnrCd2.orgLabelRm = Me.Label4
        Me.txtSirBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd2.orgNeedValidCheck = True
        Me.txtSirBnrCd2.orgNeedZaikoYou = False
        Me.txtSirBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.txtSirBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd2.TabIndex = 6
        Me.txtSirBnrCd2.Text = "1234"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(361, 80)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(147, 13)
        Me.Label31.TabIndex = 47
        Me.Label31.Text = "分類名ＫＱ６７８９０"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(153, 77)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(147, 13)
        Me.Label48.TabIndex = 48
        Me.Label48.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd5
        '
        Me.txtSirBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnrCd5.Format = "Aa9#"
        Me.txtSirBnrCd5.HighlightText = True
        Me.txtSirBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd5.Location = New System.Drawing.Point(301, 77)
        Me.txtSirBnrCd5.MaxLength = 4
        Me.txtSirBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd5.Name = "txtSirBnrCd5"
        Me.txtSirBnrCd5.orgInvalidCdClear = True
        Me.txtSirBnrCd5.orgLabelNm1 = Nothing
        Me.txtSirBnrCd5.orgLabelNm2 = Nothing
        Me.txtSirBnrCd5.orgLabelRm = Me.Label31
        Me.txtSirBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd5.orgNeedValidCheck = True
        Me.txtSirBnrCd5.orgNeedZaikoYou = False
        Me.txtSirBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.txtSirBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd5.TabIndex = 9
        Me.txtSirBnrCd5.Text = "1234"
        '
        'txtSirBnrCd4
        '
        Me.txtSirBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnrCd4.Format = "Aa9#"
        Me.txtSirBnrCd4.HighlightText = True
        Me.txtSirBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd4.Location = New System.Drawing.Point(93, 74)
        Me.txtSirBnrCd4.MaxLength = 4
        Me.txtSirBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd4.Name = "txtSirBnrCd4"
        Me.txtSirBnrCd4.orgInvalidCdClear = True
        Me.txtSirBnrCd4.orgLabelNm1 = Nothing
        Me.txtSirBnrCd4.orgLabelNm2 = Nothing
        Me.txtSirBnrCd4.orgLabelRm = Me.Label48
        Me.txtSirBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd4.orgNeedValidCheck = True
        Me.txtSirBnrCd4.orgNeedZaikoYou = False
        Me.txtSirBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.txtSirBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd4.TabIndex = 8
        Me.txtSirBnrCd4.Text = "1234"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "仕入先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirTanRm
        '
        Me.lblSirTanRm.AutoSize = True
        Me.lblSirTanRm.Location = New System.Drawing.Point(653, 120)
        Me.lblSirTanRm.Name = "lblSirTanRm"
        Me.lblSirTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblSirTanRm.TabIndex = 16
        Me.lblSirTanRm.Text = "担当略名"
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn1.Location = New System.Drawing.Point(177, 33)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn1.TabIndex = 0
        '
        'lblSirBukaRm
        '
        Me.lblSirBukaRm.AutoSize = True
        Me.lblSirBukaRm.Location = New System.Drawing.Point(432, 120)
        Me.lblSirBukaRm.Name = "lblSirBukaRm"
        Me.lblSirBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSirBukaRm.TabIndex = 17
        Me.lblSirBukaRm.Text = "部課略名Ｑ"
        '
        'txtTokSime
        '
        Me.txtTokSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokSime.BackColor = System.Drawing.Color.White
        Me.txtTokSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokSime.ForeColor = System.Drawing.Color.Black
        Me.txtTokSime.Format = "9"
        Me.txtTokSime.HighlightText = True
        Me.txtTokSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokSime.Location = New System.Drawing.Point(93, 95)
        Me.txtTokSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokSime.Name = "txtTokSime"
        Me.txtTokSime.Size = New System.Drawing.Size(28, 19)
        Me.txtTokSime.TabIndex = 10
        Me.txtTokSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(119, 98)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(161, 13)
        Me.Label63.TabIndex = 12
        Me.Label63.Text = "(月末=99、都度支払=0）"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn2.Location = New System.Drawing.Point(287, 33)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 1
        '
        'lblSirBnrNm1
        '
        Me.lblSirBnrNm1.AutoSize = True
        Me.lblSirBnrNm1.Location = New System.Drawing.Point(153, 58)
        Me.lblSirBnrNm1.Name = "lblSirBnrNm1"
        Me.lblSirBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm1.TabIndex = 12
        Me.lblSirBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn3.Location = New System.Drawing.Point(401, 33)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 2
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(559, 36)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 9
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn4.Location = New System.Drawing.Point(520, 33)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn4.TabIndex = 3
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(437, 36)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 9
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn5.Location = New System.Drawing.Point(642, 33)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 4
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(322, 36)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 9
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'txtSirBnrCd1
        '
        Me.txtSirBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnrCd1.Format = "Aa9#"
        Me.txtSirBnrCd1.HighlightText = True
        Me.txtSirBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd1.Location = New System.Drawing.Point(93, 55)
        Me.txtSirBnrCd1.MaxLength = 4
        Me.txtSirBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd1.Name = "txtSirBnrCd1"
        Me.txtSirBnrCd1.orgInvalidCdClear = True
        Me.txtSirBnrCd1.orgLabelNm1 = Nothing
        Me.txtSirBnrCd1.orgLabelNm2 = Nothing
        Me.txtSirBnrCd1.orgLabelRm = Me.lblSirBnrNm1
        Me.txtSirBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd1.orgNeedValidCheck = True
        Me.txtSirBnrCd1.orgNeedZaikoYou = False
        Me.txtSirBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtSirBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd1.TabIndex = 5
        Me.txtSirBnrCd1.Text = "1234"
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(207, 36)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 9
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'cboSirJigyou
        '
        Me.cboSirJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSirJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSirJigyou.DropDown.AllowResize = False
        Me.cboSirJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSirJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSirJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSirJigyou.ListHeaderPane.Visible = False
        Me.cboSirJigyou.Location = New System.Drawing.Point(93, 117)
        Me.cboSirJigyou.Name = "cboSirJigyou"
        Me.cboSirJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSirJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboSirJigyou.TabIndex = 11
        '
        'txtSirBukaCd
        '
        Me.txtSirBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBukaCd.Format = "Aa9#"
        Me.txtSirBukaCd.HighlightText = True
        Me.txtSirBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBukaCd.Location = New System.Drawing.Point(372, 117)
        Me.txtSirBukaCd.MaxLength = 4
        Me.txtSirBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBukaCd.Name = "txtSirBukaCd"
        Me.txtSirBukaCd.orgInvalidCdClear = True
        Me.txtSirBukaCd.orgLabelNm1 = Nothing
        Me.txtSirBukaCd.orgLabelNm2 = Nothing
        Me.txtSirBukaCd.orgLabelRm = Me.lblSirBukaRm
        Me.txtSirBukaCd.orgNeedKeyDownSansyo = True
        Me.txtSirBukaCd.orgNeedValidCheck = True
        Me.txtSirBukaCd.orgNeedZaikoYou = False
        Me.txtSirBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtSirBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBukaCd.TabIndex = 12
        Me.txtSirBukaCd.Text = "1234"
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(99, 36)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 7
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtSirTanCd
        '
        Me.txtSirTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirTanCd.Format = "Aa9#"
        Me.txtSirTanCd.HighlightText = True
        Me.txtSirTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirTanCd.Location = New System.Drawing.Point(592, 117)
        Me.txtSirTanCd.MaxLength = 4
        Me.txtSirTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirTanCd.Name = "txtSirTanCd"
        Me.txtSirTanCd.orgInvalidCdClear = True
        Me.txtSirTanCd.orgLabelNm1 = Nothing
        Me.txtSirTanCd.orgLabelNm2 = Nothing
        Me.txtSirTanCd.orgLabelRm = Me.lblSirTanRm
        Me.txtSirTanCd.orgNeedKeyDownSansyo = True
        Me.txtSirTanCd.orgNeedValidCheck = True
        Me.txtSirTanCd.orgNeedZaikoYou = False
        Me.txtSirTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtSirTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirTanCd.TabIndex = 13
        Me.txtSirTanCd.Text = "1234"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(298, 117)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(77, 19)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "部課"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(16, 95)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 19)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "仕入先締日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(514, 117)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(77, 19)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "担当者"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(16, 33)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "仕入先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(16, 117)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(77, 19)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "事業所"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(16, 55)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(77, 19)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "仕入先分類"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.pnl6)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(803, 273)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "帳票設定"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pnl6
        '
        Me.pnl6.Controls.Add(Me.Label1)
        Me.pnl6.Controls.Add(Me.Label32)
        Me.pnl6.Controls.Add(Me.txtDataStartLine)
        Me.pnl6.Controls.Add(Me.txtPageRowCount)
        Me.pnl6.Controls.Add(Me.Label34)
        Me.pnl6.Controls.Add(Me.Label35)
        Me.pnl6.Controls.Add(Me.txtDesignSheetNm)
        Me.pnl6.Controls.Add(Me.chkKaiPage)
        Me.pnl6.Controls.Add(Me.btnShowDesignXls)
        Me.pnl6.Controls.Add(Me.Label51)
        Me.pnl6.Controls.Add(Me.Label46)
        Me.pnl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl6.Location = New System.Drawing.Point(3, 3)
        Me.pnl6.Name = "pnl6"
        Me.pnl6.Size = New System.Drawing.Size(797, 267)
        Me.pnl6.TabIndex = 2
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignSheetNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDesignSheetNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDesignSheetNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDesignSheetNm.HighlightText = True
        Me.txtDesignSheetNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(151, 33)
        Me.txtDesignSheetNm.MaxLength = 30
        Me.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDesignSheetNm.Name = "txtDesignSheetNm"
        Me.txtDesignSheetNm.Size = New System.Drawing.Size(224, 19)
        Me.txtDesignSheetNm.TabIndex = 1
        Me.txtDesignSheetNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnShowDesignXls
        '
        Me.btnShowDesignXls.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowDesignXls.ForeColor = System.Drawing.Color.White
        Me.btnShowDesignXls.Location = New System.Drawing.Point(381, 30)
        Me.btnShowDesignXls.Name = "btnShowDesignXls"
        Me.btnShowDesignXls.Size = New System.Drawing.Size(205, 25)
        Me.btnShowDesignXls.TabIndex = 2
        Me.btnShowDesignXls.Text = "デザインファイルを表示(&H)"
        Me.btnShowDesignXls.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Location = New System.Drawing.Point(15, 33)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(135, 19)
        Me.Label51.TabIndex = 28
        Me.Label51.Text = "デザインシート名"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(15, 11)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(77, 19)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "改ページ"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(709, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(609, 360)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(27, 364)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "プリンタ"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboPrinter.BackColor = System.Drawing.Color.White
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ForeColor = System.Drawing.Color.Black
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(100, 364)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(482, 19)
        Me.cboPrinter.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemToLeft, Me.menuItemToRight, Me.menuItemChange})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(147, 70)
        '
        'menuItemToLeft
        '
        Me.menuItemToLeft.Name = "menuItemToLeft"
        Me.menuItemToLeft.Size = New System.Drawing.Size(146, 22)
        Me.menuItemToLeft.Text = "列を左に移動"
        '
        'menuItemToRight
        '
        Me.menuItemToRight.Name = "menuItemToRight"
        Me.menuItemToRight.Size = New System.Drawing.Size(146, 22)
        Me.menuItemToRight.Text = "列を右移動"
        '
        'menuItemChange
        '
        Me.menuItemChange.Name = "menuItemChange"
        Me.menuItemChange.Size = New System.Drawing.Size(146, 22)
        Me.menuItemChange.Text = "出力項目変更"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(220, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "行目から"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(220, 75)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(21, 13)
        Me.Label32.TabIndex = 36
        Me.Label32.Text = "行"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDataStartLine
        '
        Me.txtDataStartLine.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDataStartLine.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDataStartLine.DropDown.AllowDrop = False
        Me.txtDataStartLine.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDataStartLine.HighlightText = True
        Me.txtDataStartLine.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDataStartLine.Location = New System.Drawing.Point(151, 94)
        Me.txtDataStartLine.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtDataStartLine.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDataStartLine.Name = "txtDataStartLine"
        Me.txtDataStartLine.orgDisableArrowKeys = False
        Me.txtDataStartLine.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtDataStartLine.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtDataStartLine.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtDataStartLine.Size = New System.Drawing.Size(63, 19)
        Me.txtDataStartLine.Spin.AllowSpin = False
        Me.txtDataStartLine.Spin.SpinOnKeys = False
        Me.txtDataStartLine.Spin.SpinOnWheel = False
        Me.txtDataStartLine.Spin.Wrap = False
        Me.txtDataStartLine.TabIndex = 4
        Me.txtDataStartLine.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPageRowCount
        '
        Me.txtPageRowCount.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPageRowCount.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtPageRowCount.DropDown.AllowDrop = False
        Me.txtPageRowCount.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPageRowCount.HighlightText = True
        Me.txtPageRowCount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPageRowCount.Location = New System.Drawing.Point(151, 72)
        Me.txtPageRowCount.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtPageRowCount.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageRowCount.Name = "txtPageRowCount"
        Me.txtPageRowCount.orgDisableArrowKeys = False
        Me.txtPageRowCount.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DoDefault
        Me.txtPageRowCount.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtPageRowCount.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtPageRowCount.Size = New System.Drawing.Size(63, 19)
        Me.txtPageRowCount.Spin.AllowSpin = False
        Me.txtPageRowCount.Spin.SpinOnKeys = False
        Me.txtPageRowCount.Spin.SpinOnWheel = False
        Me.txtPageRowCount.Spin.Wrap = False
        Me.txtPageRowCount.TabIndex = 3
        Me.txtPageRowCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(15, 94)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(135, 19)
        Me.Label34.TabIndex = 33
        Me.Label34.Text = "データ開始行"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(15, 72)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(135, 19)
        Me.Label35.TabIndex = 34
        Me.Label35.Text = "１ﾍﾟｰｼﾞ行数"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LedgerSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(828, 396)
        Me.Controls.Add(Me.cboPrinter)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.tab1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LS04_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "支払明細表　詳細設定"
        Me.Panel1.ResumeLayout(False)
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.pnlTab2.ResumeLayout(False)
        Me.pnlTab2.PerformLayout()
        Me.pnlKoumokuGoukei.ResumeLayout(False)
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.pnlTab1.ResumeLayout(False)
        Me.pnlTab1.PerformLayout()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        Me.pnlMark.ResumeLayout(False)
        Me.pnlMark.PerformLayout()
        CType(Me.cboKoza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMihaKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMihaKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.pnlTab3.ResumeLayout(False)
        Me.pnlTab3.PerformLayout()
        CType(Me.txtSirBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSirJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.pnl6.ResumeLayout(False)
        Me.pnl6.PerformLayout()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
