Partial Class FRM_D81_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D81_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.pnlShaDenSyuFl = New System.Windows.Forms.Panel()
        Me.radShaDenSyuFl_MaeFuri = New MiteRio.Ctl_ColorRadio()
        Me.radShaDenSyuFl_Maeuke = New MiteRio.Ctl_ColorRadio()
        Me.radShaDenSyuFl_Normal = New MiteRio.Ctl_ColorRadio()
        Me.lblShaDenSyuFl_Title = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblSirskNm = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_FilePath = New System.Windows.Forms.Panel()
        Me.chkDenchoUpload = New System.Windows.Forms.CheckBox()
        Me.lblFilePath = New System.Windows.Forms.LinkLabel()
        Me.btnFileClear = New System.Windows.Forms.Button()
        Me.btnFileSansyo = New System.Windows.Forms.Button()
        Me.lblFilePath_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_SirDen = New System.Windows.Forms.Panel()
        Me.lblRate_Tani = New System.Windows.Forms.Label()
        Me.txtRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.lblTuka = New System.Windows.Forms.Label()
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.lblSirGokei_Gaika = New System.Windows.Forms.Label()
        Me.lblSirGokei_Gaika_Title = New System.Windows.Forms.Label()
        Me.lblSirGokei_Yen = New System.Windows.Forms.Label()
        Me.btnSirDenSelect = New System.Windows.Forms.Button()
        Me.lblSirGokei_Yen_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.chkFbFl = New MiteRio.Ctl_ColorCheck()
        Me.lblFkFl_Title = New System.Windows.Forms.Label()
        Me.txtTekiNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblTesuuryoFl = New System.Windows.Forms.Label()
        Me.lblTesuuryoFl_Title = New System.Windows.Forms.Label()
        Me.lblTegataSite = New System.Windows.Forms.Label()
        Me.lblTegataSite_Title = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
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
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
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
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblTougetuSiharai = New System.Windows.Forms.Label()
        Me.lblTougetuSiharai_Title = New System.Windows.Forms.Label()
        Me.lblSiharaiYotei = New System.Windows.Forms.Label()
        Me.lblSiharaiYotei_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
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
        Me.pnlShaDenSyuFl.SuspendLayout()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_FilePath.SuspendLayout()
        Me.pnlHdLine_SirDen.SuspendLayout()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Koza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 555)
        Me.pnlFoot.Size = New System.Drawing.Size(851, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(851, 34)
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
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(851, 494)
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
        Me.grpKey.Size = New System.Drawing.Size(849, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.pnlShaDenSyuFl)
        Me.pnlKey.Controls.Add(Me.lblShaDenSyuFl_Title)
        Me.pnlKey.Controls.Add(Me.txtSirskCd)
        Me.pnlKey.Controls.Add(Me.lblSirskNm)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(843, 45)
        Me.pnlKey.TabIndex = 0
        '
        'pnlShaDenSyuFl
        '
        Me.pnlShaDenSyuFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlShaDenSyuFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_MaeFuri)
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_Maeuke)
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_Normal)
        Me.pnlShaDenSyuFl.Location = New System.Drawing.Point(520, 1)
        Me.pnlShaDenSyuFl.Name = "pnlShaDenSyuFl"
        Me.pnlShaDenSyuFl.Size = New System.Drawing.Size(270, 19)
        Me.pnlShaDenSyuFl.TabIndex = 6
        Me.pnlShaDenSyuFl.Visible = False
        '
        'radShaDenSyuFl_MaeFuri
        '
        Me.radShaDenSyuFl_MaeFuri.AutoSize = True
        Me.radShaDenSyuFl_MaeFuri.Location = New System.Drawing.Point(182, 0)
        Me.radShaDenSyuFl_MaeFuri.Name = "radShaDenSyuFl_MaeFuri"
        Me.radShaDenSyuFl_MaeFuri.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_MaeFuri.TabIndex = 2
        Me.radShaDenSyuFl_MaeFuri.Text = "前払振替"
        Me.radShaDenSyuFl_MaeFuri.UseVisualStyleBackColor = True
        '
        'radShaDenSyuFl_Maeuke
        '
        Me.radShaDenSyuFl_Maeuke.AutoSize = True
        Me.radShaDenSyuFl_Maeuke.Location = New System.Drawing.Point(93, 0)
        Me.radShaDenSyuFl_Maeuke.Name = "radShaDenSyuFl_Maeuke"
        Me.radShaDenSyuFl_Maeuke.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_Maeuke.TabIndex = 1
        Me.radShaDenSyuFl_Maeuke.Text = "前払支払"
        Me.radShaDenSyuFl_Maeuke.UseVisualStyleBackColor = True
        '
        'radShaDenSyuFl_Normal
        '
        Me.radShaDenSyuFl_Normal.AutoSize = True
        Me.radShaDenSyuFl_Normal.Checked = True
        Me.radShaDenSyuFl_Normal.Location = New System.Drawing.Point(4, 0)
        Me.radShaDenSyuFl_Normal.Name = "radShaDenSyuFl_Normal"
        Me.radShaDenSyuFl_Normal.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_Normal.TabIndex = 0
        Me.radShaDenSyuFl_Normal.TabStop = True
        Me.radShaDenSyuFl_Normal.Text = "通常支払"
        Me.radShaDenSyuFl_Normal.UseVisualStyleBackColor = True
        '
        'lblShaDenSyuFl_Title
        '
        Me.lblShaDenSyuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShaDenSyuFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblShaDenSyuFl_Title.Location = New System.Drawing.Point(420, 1)
        Me.lblShaDenSyuFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShaDenSyuFl_Title.Name = "lblShaDenSyuFl_Title"
        Me.lblShaDenSyuFl_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblShaDenSyuFl_Title.TabIndex = 5
        Me.lblShaDenSyuFl_Title.Text = "支払伝区種類"
        Me.lblShaDenSyuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShaDenSyuFl_Title.Visible = False
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskCd.BackColor = System.Drawing.Color.White
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd.ForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Format = "Aa9"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtSirskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtSirskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtSirskCd.TabIndex = 3
        Me.txtSirskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblSirskNm
        '
        Me.lblSirskNm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm.Location = New System.Drawing.Point(219, 22)
        Me.lblSirskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm.Name = "lblSirskNm"
        Me.lblSirskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblSirskNm.TabIndex = 4
        Me.lblSirskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 2
        Me.lblSirsk_Title.Text = "支払先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDenNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDenNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(91, 19)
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
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(849, 172)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_FilePath)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_SirDen)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(843, 153)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_FilePath
        '
        Me.pnlHdLine_FilePath.Controls.Add(Me.chkDenchoUpload)
        Me.pnlHdLine_FilePath.Controls.Add(Me.lblFilePath)
        Me.pnlHdLine_FilePath.Controls.Add(Me.btnFileClear)
        Me.pnlHdLine_FilePath.Controls.Add(Me.btnFileSansyo)
        Me.pnlHdLine_FilePath.Controls.Add(Me.lblFilePath_Title)
        Me.pnlHdLine_FilePath.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_FilePath.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_FilePath.Name = "pnlHdLine_FilePath"
        Me.pnlHdLine_FilePath.Size = New System.Drawing.Size(843, 45)
        Me.pnlHdLine_FilePath.TabIndex = 102
        '
        'chkDenchoUpload
        '
        Me.chkDenchoUpload.AutoSize = True
        Me.chkDenchoUpload.Location = New System.Drawing.Point(92, 23)
        Me.chkDenchoUpload.Name = "chkDenchoUpload"
        Me.chkDenchoUpload.Size = New System.Drawing.Size(348, 17)
        Me.chkDenchoUpload.TabIndex = 22
        Me.chkDenchoUpload.Text = "電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード"
        Me.chkDenchoUpload.UseVisualStyleBackColor = True
        Me.chkDenchoUpload.Visible = False
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(248, 3)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(77, 13)
        Me.lblFilePath.TabIndex = 19
        Me.lblFilePath.TabStop = True
        Me.lblFilePath.Text = "LinkLabel1"
        '
        'btnFileClear
        '
        Me.btnFileClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFileClear.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFileClear.ForeColor = System.Drawing.Color.White
        Me.btnFileClear.Location = New System.Drawing.Point(167, -1)
        Me.btnFileClear.Name = "btnFileClear"
        Me.btnFileClear.Size = New System.Drawing.Size(75, 21)
        Me.btnFileClear.TabIndex = 14
        Me.btnFileClear.TabStop = False
        Me.btnFileClear.Text = "クリア"
        Me.btnFileClear.UseVisualStyleBackColor = False
        '
        'btnFileSansyo
        '
        Me.btnFileSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFileSansyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFileSansyo.ForeColor = System.Drawing.Color.White
        Me.btnFileSansyo.Location = New System.Drawing.Point(91, -1)
        Me.btnFileSansyo.Name = "btnFileSansyo"
        Me.btnFileSansyo.Size = New System.Drawing.Size(75, 21)
        Me.btnFileSansyo.TabIndex = 13
        Me.btnFileSansyo.TabStop = False
        Me.btnFileSansyo.Text = "参照"
        Me.btnFileSansyo.UseVisualStyleBackColor = False
        '
        'lblFilePath_Title
        '
        Me.lblFilePath_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFilePath_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFilePath_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFilePath_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblFilePath_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFilePath_Title.Name = "lblFilePath_Title"
        Me.lblFilePath_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblFilePath_Title.TabIndex = 0
        Me.lblFilePath_Title.Text = "ファイル"
        Me.lblFilePath_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_SirDen
        '
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblRate_Tani)
        Me.pnlHdLine_SirDen.Controls.Add(Me.txtRate)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblRate_Title)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblTuka)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblTuka_Title)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblSirGokei_Gaika)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblSirGokei_Gaika_Title)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblSirGokei_Yen)
        Me.pnlHdLine_SirDen.Controls.Add(Me.btnSirDenSelect)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblSirGokei_Yen_Title)
        Me.pnlHdLine_SirDen.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_SirDen.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_SirDen.Name = "pnlHdLine_SirDen"
        Me.pnlHdLine_SirDen.Size = New System.Drawing.Size(843, 42)
        Me.pnlHdLine_SirDen.TabIndex = 3
        '
        'lblRate_Tani
        '
        Me.lblRate_Tani.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Tani.Location = New System.Drawing.Point(678, 22)
        Me.lblRate_Tani.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Tani.Name = "lblRate_Tani"
        Me.lblRate_Tani.Size = New System.Drawing.Size(20, 19)
        Me.lblRate_Tani.TabIndex = 9
        Me.lblRate_Tani.Text = "円"
        Me.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRate
        '
        Me.txtRate.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRate.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRate.Fields.DecimalPart.MaxDigits = 4
        Me.txtRate.Fields.IntegerPart.GroupSizes = New Integer(-1) {}
        Me.txtRate.Fields.IntegerPart.MaxDigits = 4
        Me.txtRate.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtRate.HighlightText = True
        Me.txtRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRate.Location = New System.Drawing.Point(577, 22)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.orgDisableArrowKeys = False
        Me.txtRate.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtRate.orgMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtRate.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRate.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtRate.Size = New System.Drawing.Size(96, 19)
        Me.txtRate.Spin.Wrap = False
        Me.txtRate.TabIndex = 8
        Me.txtRate.Value = New Decimal(New Integer() {99999999, 0, 0, 262144})
        Me.txtRate.ValueSign = CType(1, GrapeCity.Win.Editors.ValueSignControl)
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
        'lblTuka
        '
        Me.lblTuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTuka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTuka.ForeColor = System.Drawing.Color.Black
        Me.lblTuka.Location = New System.Drawing.Point(577, 1)
        Me.lblTuka.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka.Name = "lblTuka"
        Me.lblTuka.Size = New System.Drawing.Size(55, 19)
        Me.lblTuka.TabIndex = 6
        Me.lblTuka.Text = "XXX"
        Me.lblTuka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'lblSirGokei_Gaika
        '
        Me.lblSirGokei_Gaika.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirGokei_Gaika.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirGokei_Gaika.ForeColor = System.Drawing.Color.Black
        Me.lblSirGokei_Gaika.Location = New System.Drawing.Point(354, 23)
        Me.lblSirGokei_Gaika.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirGokei_Gaika.Name = "lblSirGokei_Gaika"
        Me.lblSirGokei_Gaika.Size = New System.Drawing.Size(110, 19)
        Me.lblSirGokei_Gaika.TabIndex = 4
        Me.lblSirGokei_Gaika.Text = "9,999,999,999"
        Me.lblSirGokei_Gaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirGokei_Gaika_Title
        '
        Me.lblSirGokei_Gaika_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirGokei_Gaika_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirGokei_Gaika_Title.Location = New System.Drawing.Point(230, 23)
        Me.lblSirGokei_Gaika_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirGokei_Gaika_Title.Name = "lblSirGokei_Gaika_Title"
        Me.lblSirGokei_Gaika_Title.Size = New System.Drawing.Size(124, 19)
        Me.lblSirGokei_Gaika_Title.TabIndex = 3
        Me.lblSirGokei_Gaika_Title.Text = "仕入合計(外貨)"
        Me.lblSirGokei_Gaika_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirGokei_Yen
        '
        Me.lblSirGokei_Yen.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirGokei_Yen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirGokei_Yen.ForeColor = System.Drawing.Color.Black
        Me.lblSirGokei_Yen.Location = New System.Drawing.Point(354, 1)
        Me.lblSirGokei_Yen.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirGokei_Yen.Name = "lblSirGokei_Yen"
        Me.lblSirGokei_Yen.Size = New System.Drawing.Size(110, 19)
        Me.lblSirGokei_Yen.TabIndex = 2
        Me.lblSirGokei_Yen.Text = "9,999,999,999"
        Me.lblSirGokei_Yen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSirDenSelect
        '
        Me.btnSirDenSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirDenSelect.ForeColor = System.Drawing.Color.White
        Me.btnSirDenSelect.Location = New System.Drawing.Point(91, 0)
        Me.btnSirDenSelect.Name = "btnSirDenSelect"
        Me.btnSirDenSelect.Size = New System.Drawing.Size(128, 42)
        Me.btnSirDenSelect.TabIndex = 0
        Me.btnSirDenSelect.Text = "仕入伝票指定(&S)"
        Me.btnSirDenSelect.UseVisualStyleBackColor = False
        '
        'lblSirGokei_Yen_Title
        '
        Me.lblSirGokei_Yen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirGokei_Yen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirGokei_Yen_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblSirGokei_Yen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirGokei_Yen_Title.Name = "lblSirGokei_Yen_Title"
        Me.lblSirGokei_Yen_Title.Size = New System.Drawing.Size(124, 19)
        Me.lblSirGokei_Yen_Title.TabIndex = 1
        Me.lblSirGokei_Yen_Title.Text = "仕入合計(円)"
        Me.lblSirGokei_Yen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.chkFbFl)
        Me.pnlHdLine_3.Controls.Add(Me.lblFkFl_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(843, 21)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'chkFbFl
        '
        Me.chkFbFl.AutoSize = True
        Me.chkFbFl.Location = New System.Drawing.Point(583, 3)
        Me.chkFbFl.Name = "chkFbFl"
        Me.chkFbFl.Size = New System.Drawing.Size(152, 17)
        Me.chkFbFl.TabIndex = 7
        Me.chkFbFl.TabStop = False
        Me.chkFbFl.Text = "FBデータを作成する"
        Me.chkFbFl.UseVisualStyleBackColor = True
        '
        'lblFkFl_Title
        '
        Me.lblFkFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFkFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFkFl_Title.Location = New System.Drawing.Point(487, 1)
        Me.lblFkFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFkFl_Title.Name = "lblFkFl_Title"
        Me.lblFkFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblFkFl_Title.TabIndex = 6
        Me.lblFkFl_Title.Text = "FB作成区分"
        Me.lblFkFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiNm2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiNm2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(334, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiNm2.TabIndex = 3
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiNm1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiNm1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(184, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(150, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(92, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTekiCd.Size = New System.Drawing.Size(91, 19)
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
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblTesuuryoFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblTesuuryoFl_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTegataSite)
        Me.pnlHdLine_2.Controls.Add(Me.lblTegataSite_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(843, 21)
        Me.pnlHdLine_2.TabIndex = 1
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
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(320, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(90, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        Me.lblTanRm.Location = New System.Drawing.Point(149, 1)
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
        Me.pnlHdLine_1.Size = New System.Drawing.Size(843, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSimeYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(320, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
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
        Me.lblSimeYmd_Title.Text = "支払締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(90, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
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
        Me.lblDenYmd_Title.Text = "支払日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnYoteiItiran
        '
        Me.btnYoteiItiran.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYoteiItiran.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYoteiItiran.ForeColor = System.Drawing.Color.White
        Me.btnYoteiItiran.Location = New System.Drawing.Point(4, 136)
        Me.btnYoteiItiran.Name = "btnYoteiItiran"
        Me.btnYoteiItiran.Size = New System.Drawing.Size(110, 49)
        Me.btnYoteiItiran.TabIndex = 12
        Me.btnYoteiItiran.Text = "決済予定確認(&Y)"
        Me.btnYoteiItiran.UseVisualStyleBackColor = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 528)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(851, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(851, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 236)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(849, 256)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Bikou)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Koza)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(723, 237)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'cboEditor_Bikou
        '
        Me.cboEditor_Bikou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Bikou.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Bikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Bikou.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.DropDown.AllowResize = False
        Me.cboEditor_Bikou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Bikou.HighlightText = True
        Me.cboEditor_Bikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Bikou.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.ListHeaderPane.Visible = False
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(118, 132)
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
        Me.cboEditor_Koza.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Koza.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Koza.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Koza.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Koza.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Koza.DropDown.AllowResize = False
        Me.cboEditor_Koza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Koza.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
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
        Me.txtEditorStr_Cd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Cd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Cd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Cd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(43, 107)
        Me.txtEditorStr_Cd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        Me.cboEditor_Denku.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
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
        Me.txtEditorYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(354, 107)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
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
        Me.txtEditorNum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(228, 107)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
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
        Me.txtEditorStr_Nm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Nm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Nm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(118, 107)
        Me.txtEditorStr_Nm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = CType(0, FarPoint.Win.Spread.SelectionBlockOptions)
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(723, 237)
        Me.spd1.TabIndex = 99
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1.SetViewportLeftColumn(0, 0, 3)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 46
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Locked = True
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 2).ColumnSpan = 3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 8).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).Value = False
        Me.spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 2).Value = "XXXXQXXXXQ"
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 3).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType10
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
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 99999999999.0R
        NumberCellType2.MinimumValue = -99999999999.0R
        NumberCellType2.NegativeRed = True
        NumberCellType2.Separator = ","
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 6).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 6).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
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
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "支払額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "内未払額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "相殺得意先"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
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
        Me.spd1_Main.Columns.Get(5).Label = "支払額"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 100.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "内未払額"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 100.0!
        Me.spd1_Main.Columns.Get(7).Label = "相殺得意先"
        Me.spd1_Main.Columns.Get(7).Width = 166.0!
        Me.spd1_Main.Columns.Get(8).Label = " "
        Me.spd1_Main.Columns.Get(8).Width = 35.0!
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
        Me.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Main.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.btnYoteiItiran)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblTougetuSiharai)
        Me.pnlBd_Total.Controls.Add(Me.lblTougetuSiharai_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblSiharaiYotei)
        Me.pnlBd_Total.Controls.Add(Me.lblSiharaiYotei_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBd_Total.Location = New System.Drawing.Point(726, 16)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(120, 237)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(5, 208)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 15
        Me.lblGokeiKin.Text = "999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(5, 189)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTougetuSiharai
        '
        Me.lblTougetuSiharai.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTougetuSiharai.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTougetuSiharai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTougetuSiharai.ForeColor = System.Drawing.Color.Black
        Me.lblTougetuSiharai.Location = New System.Drawing.Point(5, 64)
        Me.lblTougetuSiharai.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblTougetuSiharai.Name = "lblTougetuSiharai"
        Me.lblTougetuSiharai.Size = New System.Drawing.Size(110, 19)
        Me.lblTougetuSiharai.TabIndex = 21
        Me.lblTougetuSiharai.Text = "9,999,999,999"
        Me.lblTougetuSiharai.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTougetuSiharai_Title
        '
        Me.lblTougetuSiharai_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTougetuSiharai_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTougetuSiharai_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTougetuSiharai_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTougetuSiharai_Title.Location = New System.Drawing.Point(5, 45)
        Me.lblTougetuSiharai_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTougetuSiharai_Title.Name = "lblTougetuSiharai_Title"
        Me.lblTougetuSiharai_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblTougetuSiharai_Title.TabIndex = 20
        Me.lblTougetuSiharai_Title.Text = "当月支払額"
        Me.lblTougetuSiharai_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSiharaiYotei
        '
        Me.lblSiharaiYotei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSiharaiYotei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSiharaiYotei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiharaiYotei.ForeColor = System.Drawing.Color.Black
        Me.lblSiharaiYotei.Location = New System.Drawing.Point(6, 24)
        Me.lblSiharaiYotei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSiharaiYotei.Name = "lblSiharaiYotei"
        Me.lblSiharaiYotei.Size = New System.Drawing.Size(110, 19)
        Me.lblSiharaiYotei.TabIndex = 19
        Me.lblSiharaiYotei.Text = "9,999,999,999"
        Me.lblSiharaiYotei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSiharaiYotei_Title
        '
        Me.lblSiharaiYotei_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSiharaiYotei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiharaiYotei_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiharaiYotei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiharaiYotei_Title.Location = New System.Drawing.Point(6, 5)
        Me.lblSiharaiYotei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSiharaiYotei_Title.Name = "lblSiharaiYotei_Title"
        Me.lblSiharaiYotei_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSiharaiYotei_Title.TabIndex = 18
        Me.lblSiharaiYotei_Title.Text = "支払予定額"
        Me.lblSiharaiYotei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(149, 98)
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
        Me.lblDenpyoInfo.TabIndex = 65
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_D81_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(851, 597)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(550, 545)
        Me.Name = "FRM_D81_001"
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
        Me.pnlShaDenSyuFl.ResumeLayout(False)
        Me.pnlShaDenSyuFl.PerformLayout()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_FilePath.ResumeLayout(False)
        Me.pnlHdLine_FilePath.PerformLayout()
        Me.pnlHdLine_SirDen.ResumeLayout(False)
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlHdLine_3.PerformLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Koza, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
