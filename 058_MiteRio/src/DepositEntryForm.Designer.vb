Partial Class DepositEntryForm
    Inherits FRM_COM01_001

    '''<summary>
    '''デザイナー サポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DepositEntryForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblDenpyoSyu = New System.Windows.Forms.Label()
        Me.DepositTypePanel = New System.Windows.Forms.Panel()
        Me.radNyuDenSyuFl_MaeFuri = New MiteRio.Ctl_ColorRadio()
        Me.DepositTypeReceipt = New MiteRio.Ctl_ColorRadio()
        Me.radNyuDenSyuFl_Normal = New MiteRio.Ctl_ColorRadio()
        Me.lblNyuDenSyuFl_Title = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlHdLine_UriDen = New System.Windows.Forms.Panel()
        Me.txtGaiTesuryo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblRate_Tani = New System.Windows.Forms.Label()
        Me.lblGaiTesuryo_Title = New System.Windows.Forms.Label()
        Me.txtRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.CurrencyLabel = New System.Windows.Forms.Label()
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.lblUriGokei_Gaika = New System.Windows.Forms.Label()
        Me.lblUriGokei_Gaika_Title = New System.Windows.Forms.Label()
        Me.lblUriGokei_Yen = New System.Windows.Forms.Label()
        Me.btnUriDenSelect = New System.Windows.Forms.Button()
        Me.lblUriGokei_Yen_Title = New System.Windows.Forms.Label()
        Me.HeaderLine3Panel = New System.Windows.Forms.Panel()
        Me.txtTekiNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.HeaderLine2Panel = New System.Windows.Forms.Panel()
        Me.lblTesuuryoFl = New System.Windows.Forms.Label()
        Me.lblTesuuryoFl_Title = New System.Windows.Forms.Label()
        Me.lblTegataSite = New System.Windows.Forms.Label()
        Me.lblTegataSite_Title = New System.Windows.Forms.Label()
        Me.BusinessNameLabel = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.txtSimeYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.btnYoteiItiran = New System.Windows.Forms.Button()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.BodyGroup = New System.Windows.Forms.GroupBox()
        Me.BodySpreadPanel = New System.Windows.Forms.Panel()
        Me.cboEditor_Bikou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Koza = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Denku = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DetailSheet = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblGrpKaisyuYotei = New System.Windows.Forms.Label()
        Me.lblGrpKaisyuYotei_Title = New System.Windows.Forms.Label()
        Me.TotalAmountLabel = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblTougetuKaisyu = New System.Windows.Forms.Label()
        Me.lblTougetuKaisyu_Title = New System.Windows.Forms.Label()
        Me.lblKaisyuYotei = New System.Windows.Forms.Label()
        Me.lblKaisyuYotei_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwKick_WithWait = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        Me.DepositTypePanel.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlHdLine_UriDen.SuspendLayout()
        CType(Me.txtGaiTesuryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderLine3Panel.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderLine2Panel.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.BodyGroup.SuspendLayout()
        Me.BodySpreadPanel.SuspendLayout()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Koza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.GridContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 532)
        Me.pnlFoot.Size = New System.Drawing.Size(906, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblDenpyoInfo, 0)
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "複写"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(906, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.BodyGroup)
        Me.pnl1.Controls.Add(Me.HeaderGroup)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(906, 471)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(454, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(904, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblDenpyoSyu)
        Me.pnlKey.Controls.Add(Me.DepositTypePanel)
        Me.pnlKey.Controls.Add(Me.lblNyuDenSyuFl_Title)
        Me.pnlKey.Controls.Add(Me.txtTokskCd)
        Me.pnlKey.Controls.Add(Me.lblTokskNm)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(898, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblDenpyoSyu
        '
        Me.lblDenpyoSyu.AutoEllipsis = True
        Me.lblDenpyoSyu.AutoSize = True
        Me.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue
        Me.lblDenpyoSyu.Location = New System.Drawing.Point(380, 3)
        Me.lblDenpyoSyu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoSyu.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblDenpyoSyu.Name = "lblDenpyoSyu"
        Me.lblDenpyoSyu.Size = New System.Drawing.Size(77, 13)
        Me.lblDenpyoSyu.TabIndex = 47
        Me.lblDenpyoSyu.Text = "インポート"
        Me.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DepositTypePanel
        '
        Me.DepositTypePanel.BackColor = System.Drawing.Color.Transparent
        Me.DepositTypePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DepositTypePanel.Controls.Add(Me.radNyuDenSyuFl_MaeFuri)
        Me.DepositTypePanel.Controls.Add(Me.DepositTypeReceipt)
        Me.DepositTypePanel.Controls.Add(Me.radNyuDenSyuFl_Normal)
        Me.DepositTypePanel.Location = New System.Drawing.Point(589, 1)
        Me.DepositTypePanel.Name = "pnlNyuDenSyuFl"
        Me.DepositTypePanel.Size = New System.Drawing.Size(270, 19)
        Me.DepositTypePanel.TabIndex = 6
        Me.DepositTypePanel.Visible = False
        '
        'radNyuDenSyuFl_MaeFuri
        '
        Me.radNyuDenSyuFl_MaeFuri.AutoSize = True
        Me.radNyuDenSyuFl_MaeFuri.Location = New System.Drawing.Point(182, 0)
        Me.radNyuDenSyuFl_MaeFuri.Name = "radNyuDenSyuFl_MaeFuri"
        Me.radNyuDenSyuFl_MaeFuri.Size = New System.Drawing.Size(81, 17)
        Me.radNyuDenSyuFl_MaeFuri.TabIndex = 2
        Me.radNyuDenSyuFl_MaeFuri.Text = "前受振替"
        Me.radNyuDenSyuFl_MaeFuri.UseVisualStyleBackColor = True
        '
        'DepositTypeReceipt
        '
        Me.DepositTypeReceipt.AutoSize = True
        Me.DepositTypeReceipt.Location = New System.Drawing.Point(93, 0)
        Me.DepositTypeReceipt.Name = "radNyuDenSyuFl_Maeuke"
        Me.DepositTypeReceipt.Size = New System.Drawing.Size(81, 17)
        Me.DepositTypeReceipt.TabIndex = 1
        Me.DepositTypeReceipt.Text = "前受入金"
        Me.DepositTypeReceipt.UseVisualStyleBackColor = True
        '
        'radNyuDenSyuFl_Normal
        '
        Me.radNyuDenSyuFl_Normal.AutoSize = True
        Me.radNyuDenSyuFl_Normal.Checked = True
        Me.radNyuDenSyuFl_Normal.Location = New System.Drawing.Point(4, 0)
        Me.radNyuDenSyuFl_Normal.Name = "radNyuDenSyuFl_Normal"
        Me.radNyuDenSyuFl_Normal.Size = New System.Drawing.Size(81, 17)
        Me.radNyuDenSyuFl_Normal.TabIndex = 0
        Me.radNyuDenSyuFl_Normal.TabStop = True
        Me.radNyuDenSyuFl_Normal.Text = "通常入金"
        Me.radNyuDenSyuFl_Normal.UseVisualStyleBackColor = True
        '
        'lblNyuDenSyuFl_Title
        '
        Me.lblNyuDenSyuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNyuDenSyuFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNyuDenSyuFl_Title.Location = New System.Drawing.Point(489, 1)
        Me.lblNyuDenSyuFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNyuDenSyuFl_Title.Name = "lblNyuDenSyuFl_Title"
        Me.lblNyuDenSyuFl_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblNyuDenSyuFl_Title.TabIndex = 5
        Me.lblNyuDenSyuFl_Title.Text = "入金伝区種類"
        Me.lblNyuDenSyuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNyuDenSyuFl_Title.Visible = False
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 3
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblTokskNm
        '
        Me.lblTokskNm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm.Location = New System.Drawing.Point(219, 22)
        Me.lblTokskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblTokskNm.TabIndex = 4
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 2
        Me.lblToksk_Title.Text = "請求先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(90, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderGroup
        '
        Me.HeaderGroup.BackColor = System.Drawing.Color.Transparent
        Me.HeaderGroup.Controls.Add(Me.HeaderPanel)
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 64)
        Me.HeaderGroup.Name = "grpHd"
        Me.HeaderGroup.Size = New System.Drawing.Size(904, 138)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.TabStop = False
        Me.HeaderGroup.Text = "基本情報"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_UriDen)
        Me.HeaderPanel.Controls.Add(Me.HeaderLine3Panel)
        Me.HeaderPanel.Controls.Add(Me.HeaderLine2Panel)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_1)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 16)
        Me.HeaderPanel.Name = "pnlHd"
        Me.HeaderPanel.Size = New System.Drawing.Size(898, 119)
        Me.HeaderPanel.TabIndex = 0
        '
        'pnlHdLine_UriDen
        '
        Me.pnlHdLine_UriDen.Controls.Add(Me.txtGaiTesuryo)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblRate_Tani)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblGaiTesuryo_Title)
        Me.pnlHdLine_UriDen.Controls.Add(Me.txtRate)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblRate_Title)
        Me.pnlHdLine_UriDen.Controls.Add(Me.CurrencyLabel)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblTuka_Title)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblUriGokei_Gaika)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblUriGokei_Gaika_Title)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblUriGokei_Yen)
        Me.pnlHdLine_UriDen.Controls.Add(Me.btnUriDenSelect)
        Me.pnlHdLine_UriDen.Controls.Add(Me.lblUriGokei_Yen_Title)
        Me.pnlHdLine_UriDen.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_UriDen.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_UriDen.Name = "pnlHdLine_UriDen"
        Me.pnlHdLine_UriDen.Size = New System.Drawing.Size(898, 42)
        Me.pnlHdLine_UriDen.TabIndex = 3
        Me.pnlHdLine_UriDen.Visible = False
        '
        'txtGaiTesuryo
        '
        Me.txtGaiTesuryo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtGaiTesuryo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTesuryo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGaiTesuryo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGaiTesuryo.DropDown.AllowDrop = False
        Me.txtGaiTesuryo.Fields.DecimalPart.MaxDigits = 4
        Me.txtGaiTesuryo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTesuryo.HighlightText = True
        Me.txtGaiTesuryo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTesuryo.Location = New System.Drawing.Point(760, 1)
        Me.txtGaiTesuryo.Name = "txtGaiTesuryo"
        Me.txtGaiTesuryo.orgDisableArrowKeys = False
        Me.txtGaiTesuryo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtGaiTesuryo.orgMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 262144})
        Me.txtGaiTesuryo.orgMinValue = New Decimal(New Integer() {1316134911, 2328, 0, -2147221504})
        Me.txtGaiTesuryo.Size = New System.Drawing.Size(93, 19)
        Me.txtGaiTesuryo.Spin.Wrap = False
        Me.txtGaiTesuryo.TabIndex = 5
        Me.txtGaiTesuryo.Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        '
        'lblRate_Tani
        '
        Me.lblRate_Tani.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Tani.Location = New System.Drawing.Point(676, 22)
        Me.lblRate_Tani.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Tani.Name = "lblRate_Tani"
        Me.lblRate_Tani.Size = New System.Drawing.Size(20, 19)
        Me.lblRate_Tani.TabIndex = 9
        Me.lblRate_Tani.Text = "円"
        Me.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGaiTesuryo_Title
        '
        Me.lblGaiTesuryo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTesuryo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGaiTesuryo_Title.Location = New System.Drawing.Point(670, 1)
        Me.lblGaiTesuryo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGaiTesuryo_Title.Name = "lblGaiTesuryo_Title"
        Me.lblGaiTesuryo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGaiTesuryo_Title.TabIndex = 4
        Me.lblGaiTesuryo_Title.Text = "外貨手数料"
        Me.lblGaiTesuryo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRate
        '
        Me.txtRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRate.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRate.Fields.DecimalPart.MaxDigits = 4
        Me.txtRate.Fields.IntegerPart.GroupSizes = New Integer(-1) {}
        Me.txtRate.Fields.IntegerPart.MaxDigits = 4
        Me.txtRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRate.HighlightText = True
        Me.txtRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRate.Location = New System.Drawing.Point(577, 22)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.orgDisableArrowKeys = False
        Me.txtRate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtRate.orgMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtRate.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRate.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtRate.Size = New System.Drawing.Size(96, 19)
        Me.txtRate.Spin.Wrap = False
        Me.txtRate.TabIndex = 8
        Me.txtRate.Value = New Decimal(New Integer() {99999999, 0, 0, 262144})
        Me.txtRate.ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'lblRate_Title
        '
        Me.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRate_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Title.Location = New System.Drawing.Point(487, 22)
        Me.lblRate_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRate_Title.TabIndex = 7
        Me.lblRate_Title.Text = "ﾚｰﾄ"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CurrencyLabel
        '
        Me.CurrencyLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrencyLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CurrencyLabel.ForeColor = System.Drawing.Color.Black
        Me.CurrencyLabel.Location = New System.Drawing.Point(577, 1)
        Me.CurrencyLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.CurrencyLabel.Name = "lblTuka"
        Me.CurrencyLabel.Size = New System.Drawing.Size(55, 19)
        Me.CurrencyLabel.TabIndex = 6
        Me.CurrencyLabel.Text = "XXX"
        Me.CurrencyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTuka_Title
        '
        Me.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTuka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTuka_Title.Location = New System.Drawing.Point(487, 1)
        Me.lblTuka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka_Title.Name = "lblTuka_Title"
        Me.lblTuka_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTuka_Title.TabIndex = 5
        Me.lblTuka_Title.Text = "通貨"
        Me.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUriGokei_Gaika
        '
        Me.lblUriGokei_Gaika.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUriGokei_Gaika.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriGokei_Gaika.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Gaika.Location = New System.Drawing.Point(354, 22)
        Me.lblUriGokei_Gaika.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Gaika.Name = "lblUriGokei_Gaika"
        Me.lblUriGokei_Gaika.Size = New System.Drawing.Size(110, 19)
        Me.lblUriGokei_Gaika.TabIndex = 4
        Me.lblUriGokei_Gaika.Text = "9,999,999,999"
        Me.lblUriGokei_Gaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUriGokei_Gaika_Title
        '
        Me.lblUriGokei_Gaika_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriGokei_Gaika_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Gaika_Title.Location = New System.Drawing.Point(230, 22)
        Me.lblUriGokei_Gaika_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Gaika_Title.Name = "lblUriGokei_Gaika_Title"
        Me.lblUriGokei_Gaika_Title.Size = New System.Drawing.Size(124, 19)
        Me.lblUriGokei_Gaika_Title.TabIndex = 3
        Me.lblUriGokei_Gaika_Title.Text = "売上合計(外貨)"
        Me.lblUriGokei_Gaika_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUriGokei_Yen
        '
        Me.lblUriGokei_Yen.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUriGokei_Yen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriGokei_Yen.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Yen.Location = New System.Drawing.Point(354, 1)
        Me.lblUriGokei_Yen.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Yen.Name = "lblUriGokei_Yen"
        Me.lblUriGokei_Yen.Size = New System.Drawing.Size(110, 19)
        Me.lblUriGokei_Yen.TabIndex = 2
        Me.lblUriGokei_Yen.Text = "9,999,999,999"
        Me.lblUriGokei_Yen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnUriDenSelect
        '
        Me.btnUriDenSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriDenSelect.ForeColor = System.Drawing.Color.White
        Me.btnUriDenSelect.Location = New System.Drawing.Point(91, 0)
        Me.btnUriDenSelect.Name = "btnUriDenSelect"
        Me.btnUriDenSelect.Size = New System.Drawing.Size(128, 42)
        Me.btnUriDenSelect.TabIndex = 0
        Me.btnUriDenSelect.Text = "売上伝票指定(&S)"
        Me.btnUriDenSelect.UseVisualStyleBackColor = False
        '
        'lblUriGokei_Yen_Title
        '
        Me.lblUriGokei_Yen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriGokei_Yen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Yen_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblUriGokei_Yen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Yen_Title.Name = "lblUriGokei_Yen_Title"
        Me.lblUriGokei_Yen_Title.Size = New System.Drawing.Size(124, 19)
        Me.lblUriGokei_Yen_Title.TabIndex = 1
        Me.lblUriGokei_Yen_Title.Text = "売上合計(円)"
        Me.lblUriGokei_Yen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderLine3Panel
        '
        Me.HeaderLine3Panel.Controls.Add(Me.txtTekiNm2)
        Me.HeaderLine3Panel.Controls.Add(Me.txtTekiNm1)
        Me.HeaderLine3Panel.Controls.Add(Me.txtTekiCd)
        Me.HeaderLine3Panel.Controls.Add(Me.lblTekiyou_Title)
        Me.HeaderLine3Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLine3Panel.Location = New System.Drawing.Point(0, 42)
        Me.HeaderLine3Panel.Name = "pnlHdLine_3"
        Me.HeaderLine3Panel.Size = New System.Drawing.Size(898, 21)
        Me.HeaderLine3Panel.TabIndex = 2
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(334, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiNm2.TabIndex = 3
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(184, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTekiCd.Size = New System.Drawing.Size(90, 19)
        Me.txtTekiCd.TabIndex = 1
        Me.txtTekiCd.Text = "XXXXQXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HeaderLine2Panel
        '
        Me.HeaderLine2Panel.Controls.Add(Me.lblTesuuryoFl)
        Me.HeaderLine2Panel.Controls.Add(Me.lblTesuuryoFl_Title)
        Me.HeaderLine2Panel.Controls.Add(Me.lblTegataSite)
        Me.HeaderLine2Panel.Controls.Add(Me.lblTegataSite_Title)
        Me.HeaderLine2Panel.Controls.Add(Me.BusinessNameLabel)
        Me.HeaderLine2Panel.Controls.Add(Me.lblJigyou_Title)
        Me.HeaderLine2Panel.Controls.Add(Me.txtTanCd)
        Me.HeaderLine2Panel.Controls.Add(Me.lblTanRm)
        Me.HeaderLine2Panel.Controls.Add(Me.lblTanto_Title)
        Me.HeaderLine2Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLine2Panel.Location = New System.Drawing.Point(0, 21)
        Me.HeaderLine2Panel.Name = "pnlHdLine_2"
        Me.HeaderLine2Panel.Size = New System.Drawing.Size(898, 21)
        Me.HeaderLine2Panel.TabIndex = 1
        '
        'lblTesuuryoFl
        '
        Me.lblTesuuryoFl.AutoSize = True
        Me.lblTesuuryoFl.BackColor = System.Drawing.Color.Transparent
        Me.lblTesuuryoFl.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl.Location = New System.Drawing.Point(761, 4)
        Me.lblTesuuryoFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl.Name = "lblTesuuryoFl"
        Me.lblTesuuryoFl.Size = New System.Drawing.Size(63, 13)
        Me.lblTesuuryoFl.TabIndex = 9
        Me.lblTesuuryoFl.Text = "ＫＫ負担"
        Me.lblTesuuryoFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTesuuryoFl_Title
        '
        Me.lblTesuuryoFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTesuuryoFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl_Title.Location = New System.Drawing.Point(670, 1)
        Me.lblTesuuryoFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl_Title.Name = "lblTesuuryoFl_Title"
        Me.lblTesuuryoFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTesuuryoFl_Title.TabIndex = 8
        Me.lblTesuuryoFl_Title.Text = "手数料"
        Me.lblTesuuryoFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTegataSite
        '
        Me.lblTegataSite.AutoSize = True
        Me.lblTegataSite.BackColor = System.Drawing.Color.Transparent
        Me.lblTegataSite.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite.Location = New System.Drawing.Point(583, 4)
        Me.lblTegataSite.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite.Name = "lblTegataSite"
        Me.lblTegataSite.Size = New System.Drawing.Size(42, 13)
        Me.lblTegataSite.TabIndex = 7
        Me.lblTegataSite.Text = "999日"
        Me.lblTegataSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTegataSite_Title
        '
        Me.lblTegataSite_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTegataSite_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite_Title.Location = New System.Drawing.Point(487, 1)
        Me.lblTegataSite_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite_Title.Name = "lblTegataSite_Title"
        Me.lblTegataSite_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTegataSite_Title.TabIndex = 5
        Me.lblTegataSite_Title.Text = "手形サイト"
        Me.lblTegataSite_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessNameLabel
        '
        Me.BusinessNameLabel.ForeColor = System.Drawing.Color.Black
        Me.BusinessNameLabel.Location = New System.Drawing.Point(320, 1)
        Me.BusinessNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BusinessNameLabel.Name = "lblJigyouRm"
        Me.BusinessNameLabel.Size = New System.Drawing.Size(80, 19)
        Me.BusinessNameLabel.TabIndex = 4
        Me.BusinessNameLabel.Text = "ＫＫＫＫＱ"
        Me.BusinessNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(146, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.txtSimeYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(898, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(320, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtSimeYmd.TabIndex = 8
        Me.txtSimeYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 7
        Me.lblSimeYmd_Title.Text = "請求締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtDenYmd.TabIndex = 6
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "入金日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnYoteiItiran
        '
        Me.btnYoteiItiran.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYoteiItiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYoteiItiran.ForeColor = System.Drawing.Color.White
        Me.btnYoteiItiran.Location = New System.Drawing.Point(5, 150)
        Me.btnYoteiItiran.Name = "btnYoteiItiran"
        Me.btnYoteiItiran.Size = New System.Drawing.Size(110, 49)
        Me.btnYoteiItiran.TabIndex = 11
        Me.btnYoteiItiran.Text = "回収予定確認(&Y)"
        Me.btnYoteiItiran.UseVisualStyleBackColor = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 505)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(906, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(906, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BodyGroup
        '
        Me.BodyGroup.BackColor = System.Drawing.Color.Transparent
        Me.BodyGroup.Controls.Add(Me.BodySpreadPanel)
        Me.BodyGroup.Controls.Add(Me.pnlBd_Total)
        Me.BodyGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyGroup.Location = New System.Drawing.Point(0, 202)
        Me.BodyGroup.Name = "grpBd"
        Me.BodyGroup.Size = New System.Drawing.Size(904, 267)
        Me.BodyGroup.TabIndex = 3
        Me.BodyGroup.TabStop = False
        Me.BodyGroup.Text = "明細情報"
        '
        'BodySpreadPanel
        '
        Me.BodySpreadPanel.Controls.Add(Me.cboEditor_Bikou)
        Me.BodySpreadPanel.Controls.Add(Me.cboEditor_Koza)
        Me.BodySpreadPanel.Controls.Add(Me.txtEditorStr_Cd)
        Me.BodySpreadPanel.Controls.Add(Me.cboEditor_Denku)
        Me.BodySpreadPanel.Controls.Add(Me.txtEditorYmd)
        Me.BodySpreadPanel.Controls.Add(Me.txtEditorNum)
        Me.BodySpreadPanel.Controls.Add(Me.txtEditorStr_Nm)
        Me.BodySpreadPanel.Controls.Add(Me.DetailSheet)
        Me.BodySpreadPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodySpreadPanel.Location = New System.Drawing.Point(3, 16)
        Me.BodySpreadPanel.Name = "pnlBd_Spd"
        Me.BodySpreadPanel.Size = New System.Drawing.Size(778, 248)
        Me.BodySpreadPanel.TabIndex = 0
        '
        'cboEditor_Bikou
        '
        Me.cboEditor_Bikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboEditor_Bikou.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Bikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Bikou.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.DropDown.AllowResize = False
        Me.cboEditor_Bikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Bikou.HighlightText = True
        Me.cboEditor_Bikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Bikou.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.ListHeaderPane.Visible = False
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(118, 134)
        Me.cboEditor_Bikou.Name = "cboEditor_Bikou"
        Me.cboEditor_Bikou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Bikou.Size = New System.Drawing.Size(306, 19)
        Me.cboEditor_Bikou.Spin.AllowSpin = False
        Me.cboEditor_Bikou.TabIndex = 101
        Me.cboEditor_Bikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.cboEditor_Bikou.Visible = False
        '
        'cboEditor_Koza
        '
        Me.cboEditor_Koza.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboEditor_Koza.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Koza.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Koza.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Koza.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Koza.DropDown.AllowResize = False
        Me.cboEditor_Koza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Koza.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Koza.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Koza.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Koza.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Koza.ListHeaderPane.Visible = False
        Me.cboEditor_Koza.Location = New System.Drawing.Point(556, 107)
        Me.cboEditor_Koza.Name = "cboEditor_Koza"
        Me.cboEditor_Koza.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Koza.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Koza.Spin.AllowSpin = False
        Me.cboEditor_Koza.Spin.SpinOnKeys = False
        Me.cboEditor_Koza.Spin.Wrap = False
        Me.cboEditor_Koza.TabIndex = 6
        Me.cboEditor_Koza.Visible = False
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(43, 107)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'cboEditor_Denku
        '
        Me.cboEditor_Denku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(470, 107)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
        Me.cboEditor_Denku.Spin.SpinOnKeys = False
        Me.cboEditor_Denku.Spin.Wrap = False
        Me.cboEditor_Denku.TabIndex = 5
        Me.cboEditor_Denku.Visible = False
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(354, 107)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.Spin.SpinOnKeys = False
        Me.txtEditorYmd.Spin.Wrap = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtEditorYmd.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(228, 107)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(118, 107)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'DetailSheet
        '
        Me.DetailSheet.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.DetailSheet.AllowUserZoom = False
        Me.DetailSheet.AutoClipboard = False
        Me.DetailSheet.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DetailSheet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailSheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSheet.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DetailSheet.Location = New System.Drawing.Point(0, 0)
        Me.DetailSheet.Name = "spd1"
        Me.DetailSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailSheet.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.DetailSheet.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.DetailSheet.Size = New System.Drawing.Size(778, 248)
        Me.DetailSheet.TabIndex = 99
        Me.DetailSheet.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.DetailSheet.SetViewportLeftColumn(0, 0, 3)
        Me.DetailSheet.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 45
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Locked = True
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 2).ColumnSpan = 3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 7).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = False
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 2).Value = "XXXXQXXXXQ"
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 3).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 4).Value = "YYYY/MM/DD ▼"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 99999999999.0R
        NumberCellType1.MinimumValue = -99999999999.0R
        NumberCellType1.NegativeRed = True
        NumberCellType1.Separator = ","
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 5).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Locked = True
        Me.spd1_Main.Cells.Get(1, 5).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "取引口座"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "口座種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "手形No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "振出日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "手形期日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "入金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "相殺仕入先"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 30.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = " "
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 70.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "手形No"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 80.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "振出日"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 100.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "手形期日"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 100.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "入金額"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 100.0!
        Me.spd1_Main.Columns.Get(6).Label = "相殺仕入先"
        Me.spd1_Main.Columns.Get(6).Width = 162.0!
        Me.spd1_Main.Columns.Get(7).Label = " "
        Me.spd1_Main.Columns.Get(7).Width = 35.0!
        Me.spd1_Main.Columns.Get(8).Width = 61.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 3
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.btnYoteiItiran)
        Me.pnlBd_Total.Controls.Add(Me.lblGrpKaisyuYotei)
        Me.pnlBd_Total.Controls.Add(Me.lblGrpKaisyuYotei_Title)
        Me.pnlBd_Total.Controls.Add(Me.TotalAmountLabel)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblTougetuKaisyu)
        Me.pnlBd_Total.Controls.Add(Me.lblTougetuKaisyu_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblKaisyuYotei)
        Me.pnlBd_Total.Controls.Add(Me.lblKaisyuYotei_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBd_Total.Location = New System.Drawing.Point(781, 16)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(120, 248)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblGrpKaisyuYotei
        '
        Me.lblGrpKaisyuYotei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrpKaisyuYotei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGrpKaisyuYotei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrpKaisyuYotei.ForeColor = System.Drawing.Color.Black
        Me.lblGrpKaisyuYotei.Location = New System.Drawing.Point(5, 127)
        Me.lblGrpKaisyuYotei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGrpKaisyuYotei.Name = "lblGrpKaisyuYotei"
        Me.lblGrpKaisyuYotei.Size = New System.Drawing.Size(110, 19)
        Me.lblGrpKaisyuYotei.TabIndex = 25
        Me.lblGrpKaisyuYotei.Text = "9,999,999,999"
        Me.lblGrpKaisyuYotei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGrpKaisyuYotei_Title
        '
        Me.lblGrpKaisyuYotei_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrpKaisyuYotei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGrpKaisyuYotei_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrpKaisyuYotei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGrpKaisyuYotei_Title.Location = New System.Drawing.Point(6, 94)
        Me.lblGrpKaisyuYotei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGrpKaisyuYotei_Title.Name = "lblGrpKaisyuYotei_Title"
        Me.lblGrpKaisyuYotei_Title.Size = New System.Drawing.Size(110, 32)
        Me.lblGrpKaisyuYotei_Title.TabIndex = 24
        Me.lblGrpKaisyuYotei_Title.Text = "入金グループ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "回収予定額" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblGrpKaisyuYotei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TotalAmountLabel
        '
        Me.TotalAmountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalAmountLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.TotalAmountLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TotalAmountLabel.ForeColor = System.Drawing.Color.Black
        Me.TotalAmountLabel.Location = New System.Drawing.Point(6, 221)
        Me.TotalAmountLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TotalAmountLabel.Name = "lblGokeiKin"
        Me.TotalAmountLabel.Size = New System.Drawing.Size(110, 19)
        Me.TotalAmountLabel.TabIndex = 15
        Me.TotalAmountLabel.Text = "999,999,999"
        Me.TotalAmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(6, 202)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTougetuKaisyu
        '
        Me.lblTougetuKaisyu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTougetuKaisyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTougetuKaisyu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTougetuKaisyu.ForeColor = System.Drawing.Color.Black
        Me.lblTougetuKaisyu.Location = New System.Drawing.Point(5, 64)
        Me.lblTougetuKaisyu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTougetuKaisyu.Name = "lblTougetuKaisyu"
        Me.lblTougetuKaisyu.Size = New System.Drawing.Size(110, 19)
        Me.lblTougetuKaisyu.TabIndex = 21
        Me.lblTougetuKaisyu.Text = "9,999,999,999"
        Me.lblTougetuKaisyu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTougetuKaisyu_Title
        '
        Me.lblTougetuKaisyu_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTougetuKaisyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTougetuKaisyu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTougetuKaisyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTougetuKaisyu_Title.Location = New System.Drawing.Point(5, 45)
        Me.lblTougetuKaisyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTougetuKaisyu_Title.Name = "lblTougetuKaisyu_Title"
        Me.lblTougetuKaisyu_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblTougetuKaisyu_Title.TabIndex = 20
        Me.lblTougetuKaisyu_Title.Text = "当月回収額"
        Me.lblTougetuKaisyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuYotei
        '
        Me.lblKaisyuYotei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKaisyuYotei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaisyuYotei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaisyuYotei.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuYotei.Location = New System.Drawing.Point(6, 24)
        Me.lblKaisyuYotei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKaisyuYotei.Name = "lblKaisyuYotei"
        Me.lblKaisyuYotei.Size = New System.Drawing.Size(110, 19)
        Me.lblKaisyuYotei.TabIndex = 19
        Me.lblKaisyuYotei.Text = "9,999,999,999"
        Me.lblKaisyuYotei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKaisyuYotei_Title
        '
        Me.lblKaisyuYotei_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKaisyuYotei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuYotei_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaisyuYotei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuYotei_Title.Location = New System.Drawing.Point(6, 5)
        Me.lblKaisyuYotei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKaisyuYotei_Title.Name = "lblKaisyuYotei_Title"
        Me.lblKaisyuYotei_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKaisyuYotei_Title.TabIndex = 18
        Me.lblKaisyuYotei_Title.Text = "回収予定額"
        Me.lblKaisyuYotei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(454, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.GridContextMenu.Name = "ContextMenuStrip1"
        Me.GridContextMenu.Size = New System.Drawing.Size(149, 98)
        '
        'mnuRowIns
        '
        Me.mnuRowIns.Name = "mnuRowIns"
        Me.mnuRowIns.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowIns.Text = "行の挿入"
        Me.mnuRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowUp
        '
        Me.mnuRowUp.Name = "mnuRowUp"
        Me.mnuRowUp.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowUp.Text = "行を上に移動"
        Me.mnuRowUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowDown
        '
        Me.mnuRowDown.Name = "mnuRowDown"
        Me.mnuRowDown.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowDown.Text = "行を下に移動"
        Me.mnuRowDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(148, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 64
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DepositEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(906, 574)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(550, 545)
        Me.Name = "FRM_D71_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        Me.DepositTypePanel.ResumeLayout(False)
        Me.DepositTypePanel.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.pnlHdLine_UriDen.ResumeLayout(False)
        CType(Me.txtGaiTesuryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderLine3Panel.ResumeLayout(False)
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderLine2Panel.ResumeLayout(False)
        Me.HeaderLine2Panel.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.BodyGroup.ResumeLayout(False)
        Me.BodySpreadPanel.ResumeLayout(False)
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Koza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.GridContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
