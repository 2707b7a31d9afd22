Partial Class PaymentHistoryForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaymentHistoryForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.pnlShaDenSyuFl = New System.Windows.Forms.Panel()
        Me.radShaDenSyuFl_MaeFuri = New MiteRio.Ctl_ColorRadio()
        Me.radShaDenSyuFl_Maeuke = New MiteRio.Ctl_ColorRadio()
        Me.radShaDenSyuFl_Normal = New MiteRio.Ctl_ColorRadio()
        Me.lblShaDenSyuFl_Title = New System.Windows.Forms.Label()
        Me.lblSirskCd = New System.Windows.Forms.Label()
        Me.lblSirskNm = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_SirDen = New System.Windows.Forms.Panel()
        Me.lblRate = New System.Windows.Forms.Label()
        Me.lblRate_Tani = New System.Windows.Forms.Label()
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.CurrencyLabel = New System.Windows.Forms.Label()
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.FbFlagCheck = New MiteRio.Ctl_ColorCheck()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTekiNm2 = New System.Windows.Forms.Label()
        Me.lblTekiNm1 = New System.Windows.Forms.Label()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblTesuuryoFl = New System.Windows.Forms.Label()
        Me.lblTesuuryoFl_Title = New System.Windows.Forms.Label()
        Me.lblTegataSite = New System.Windows.Forms.Label()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblTegataSite_Title = New System.Windows.Forms.Label()
        Me.BusinessRemarkLabel = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.VoucherDateLabel = New System.Windows.Forms.Label()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.Spreadsheet = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.TotalAmountLabel = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.MaintenanceDateLabel = New System.Windows.Forms.Label()
        Me.InputPersonRemarkLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.MaintenanceProgramIdLabel = New System.Windows.Forms.Label()
        Me.MaintenancePcNameLabel = New System.Windows.Forms.Label()
        Me.pnlHdLine_FilePath = New System.Windows.Forms.Panel()
        Me.lblFilePath = New System.Windows.Forms.LinkLabel()
        Me.lblFilePath_Title = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        Me.pnlShaDenSyuFl.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_SirDen.SuspendLayout()
        Me.pnlHdLine_7.SuspendLayout()
        Me.pnlHdLine_3.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.Spreadsheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.pnlHdLine_FilePath.SuspendLayout()
        Me.SuspendLayout()
        'pnlFoot
        Me.pnlFoot.Controls.Add(Me.MaintenanceProgramIdLabel)
        Me.pnlFoot.Controls.Add(Me.MaintenancePcNameLabel)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(894, 42)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.pnlRireki, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintenancePcNameLabel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintenanceProgramIdLabel, 0)
        'btnF5
        Me.btnF5.Enabled = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        'btnF7
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        'btnF11
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        'btnF8
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        'btnF10
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        'btnF9
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        'pnlTitle
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(894, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        'lblF5
        Me.lblF5.Visible = False
        'lblF11
        Me.lblF11.Visible = False
        'lblF10
        Me.lblF10.Visible = False
        'lblF9
        Me.lblF9.Visible = False
        'lblF8
        Me.lblF8.Visible = False
        'lblF7
        Me.lblF7.Visible = False
        'lblFrmTitle
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "支払更新履歴照会"
        Me.lblFrmTitle.UseMnemonic = False
        'pnl1
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(894, 460)
        Me.pnl1.TabIndex = 1
        'Ani_ProgressRev1
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(782, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        'grpKey
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(892, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        'pnlKey
        Me.pnlKey.Controls.Add(Me.pnlShaDenSyuFl)
        Me.pnlKey.Controls.Add(Me.lblShaDenSyuFl_Title)
        Me.pnlKey.Controls.Add(Me.lblSirskCd)
        Me.pnlKey.Controls.Add(Me.lblSirskNm)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(886, 45)
        Me.pnlKey.TabIndex = 0
        'pnlShaDenSyuFl
        Me.pnlShaDenSyuFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.pnlShaDenSyuFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_MaeFuri)
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_Maeuke)
        Me.pnlShaDenSyuFl.Controls.Add(Me.radShaDenSyuFl_Normal)
        Me.pnlShaDenSyuFl.Enabled = False
        Me.pnlShaDenSyuFl.Location = New System.Drawing.Point(500, 1)
        Me.pnlShaDenSyuFl.Name = "pnlShaDenSyuFl"
        Me.pnlShaDenSyuFl.Size = New System.Drawing.Size(270, 19)
        Me.pnlShaDenSyuFl.TabIndex = 9
        Me.pnlShaDenSyuFl.Visible = False
        'radShaDenSyuFl_MaeFuri
        Me.radShaDenSyuFl_MaeFuri.AutoSize = True
        Me.radShaDenSyuFl_MaeFuri.Location = New System.Drawing.Point(182, 0)
        Me.radShaDenSyuFl_MaeFuri.Name = "radShaDenSyuFl_MaeFuri"
        Me.radShaDenSyuFl_MaeFuri.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_MaeFuri.TabIndex = 2
        Me.radShaDenSyuFl_MaeFuri.Text = "前払振替"
        Me.radShaDenSyuFl_MaeFuri.UseMnemonic = False
        Me.radShaDenSyuFl_MaeFuri.UseVisualStyleBackColor = True
        'radShaDenSyuFl_Maeuke
        Me.radShaDenSyuFl_Maeuke.AutoSize = True
        Me.radShaDenSyuFl_Maeuke.Location = New System.Drawing.Point(93, 0)
        Me.radShaDenSyuFl_Maeuke.Name = "radShaDenSyuFl_Maeuke"
        Me.radShaDenSyuFl_Maeuke.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_Maeuke.TabIndex = 1
        Me.radShaDenSyuFl_Maeuke.Text = "前払支払"
        Me.radShaDenSyuFl_Maeuke.UseMnemonic = False
        Me.radShaDenSyuFl_Maeuke.UseVisualStyleBackColor = True
        'radShaDenSyuFl_Normal
        Me.radShaDenSyuFl_Normal.AutoSize = True
        Me.radShaDenSyuFl_Normal.Checked = True
        Me.radShaDenSyuFl_Normal.Location = New System.Drawing.Point(4, 0)
        Me.radShaDenSyuFl_Normal.Name = "radShaDenSyuFl_Normal"
        Me.radShaDenSyuFl_Normal.Size = New System.Drawing.Size(81, 17)
        Me.radShaDenSyuFl_Normal.TabIndex = 0
        Me.radShaDenSyuFl_Normal.TabStop = True
        Me.radShaDenSyuFl_Normal.Text = "通常支払"
        Me.radShaDenSyuFl_Normal.UseMnemonic = False
        Me.radShaDenSyuFl_Normal.UseVisualStyleBackColor = True
        'lblShaDenSyuFl_Title
        Me.lblShaDenSyuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShaDenSyuFl_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShaDenSyuFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblShaDenSyuFl_Title.Location = New System.Drawing.Point(400, 1)
        Me.lblShaDenSyuFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShaDenSyuFl_Title.Name = "lblShaDenSyuFl_Title"
        Me.lblShaDenSyuFl_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblShaDenSyuFl_Title.TabIndex = 8
        Me.lblShaDenSyuFl_Title.Text = "支払伝区種類"
        Me.lblShaDenSyuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShaDenSyuFl_Title.UseMnemonic = False
        Me.lblShaDenSyuFl_Title.Visible = False
        'lblSirskCd
        Me.lblSirskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSirskCd.Location = New System.Drawing.Point(90, 22)
        Me.lblSirskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskCd.Name = "lblSirskCd"
        Me.lblSirskCd.Size = New System.Drawing.Size(125, 19)
        Me.lblSirskCd.TabIndex = 7
        Me.lblSirskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSirskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskCd.UseMnemonic = False
        'lblSirskNm
        Me.lblSirskNm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm.Location = New System.Drawing.Point(219, 22)
        Me.lblSirskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm.Name = "lblSirskNm"
        Me.lblSirskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblSirskNm.TabIndex = 6
        Me.lblSirskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSirskNm.UseMnemonic = False
        'lblSirsk_Title
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 4
        Me.lblSirsk_Title.Text = "仕入先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSirsk_Title.UseMnemonic = False
        'txtDenNo
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(90, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(91, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        'DropDownButton1
        Me.DropDownButton1.Name = "DropDownButton1"
        'lblDenNo_Title
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenNo_Title.UseMnemonic = False
        'grpHd
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(892, 121)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        'pnlHd
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_FilePath)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_SirDen)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(886, 102)
        Me.pnlHd.TabIndex = 0
        'pnlHdLine_SirDen
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblRate)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblRate_Tani)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblRate_Title)
        Me.pnlHdLine_SirDen.Controls.Add(Me.CurrencyLabel)
        Me.pnlHdLine_SirDen.Controls.Add(Me.lblTuka_Title)
        Me.pnlHdLine_SirDen.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_SirDen.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_SirDen.Name = "pnlHdLine_SirDen"
        Me.pnlHdLine_SirDen.Size = New System.Drawing.Size(869, 21)
        Me.pnlHdLine_SirDen.TabIndex = 3
        Me.pnlHdLine_SirDen.Tag = "海外"
        'lblRate
        Me.lblRate.BackColor = System.Drawing.Color.White
        Me.lblRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRate.ForeColor = System.Drawing.Color.Black
        Me.lblRate.Location = New System.Drawing.Point(320, 1)
        Me.lblRate.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(99, 19)
        Me.lblRate.TabIndex = 23
        Me.lblRate.Text = "9999.9999"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRate.UseMnemonic = False
        'lblRate_Tani
        Me.lblRate_Tani.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Tani.Location = New System.Drawing.Point(425, 2)
        Me.lblRate_Tani.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Tani.Name = "lblRate_Tani"
        Me.lblRate_Tani.Size = New System.Drawing.Size(20, 19)
        Me.lblRate_Tani.TabIndex = 9
        Me.lblRate_Tani.Text = "円"
        Me.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRate_Tani.UseMnemonic = False
        'lblRate_Title
        Me.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRate_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRate_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblRate_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRate_Title.TabIndex = 7
        Me.lblRate_Title.Text = "ﾚｰﾄ"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRate_Title.UseMnemonic = False
        'CurrencyLabel
        Me.CurrencyLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrencyLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CurrencyLabel.ForeColor = System.Drawing.Color.Black
        Me.CurrencyLabel.Location = New System.Drawing.Point(90, 1)
        Me.CurrencyLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.CurrencyLabel.Name = "lblTuka"
        Me.CurrencyLabel.Size = New System.Drawing.Size(55, 19)
        Me.CurrencyLabel.TabIndex = 6
        Me.CurrencyLabel.Text = "XXX"
        Me.CurrencyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CurrencyLabel.UseMnemonic = False
        'lblTuka_Title
        Me.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTuka_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTuka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTuka_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTuka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka_Title.Name = "lblTuka_Title"
        Me.lblTuka_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTuka_Title.TabIndex = 5
        Me.lblTuka_Title.Text = "通貨"
        Me.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTuka_Title.UseMnemonic = False
        'pnlHdLine_7
        Me.pnlHdLine_7.Controls.Add(Me.FbFlagCheck)
        Me.pnlHdLine_7.Controls.Add(Me.Label3)
        Me.pnlHdLine_7.Controls.Add(Me.lblTekiNm2)
        Me.pnlHdLine_7.Controls.Add(Me.lblTekiNm1)
        Me.pnlHdLine_7.Controls.Add(Me.lblTekiCd)
        Me.pnlHdLine_7.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(869, 21)
        Me.pnlHdLine_7.TabIndex = 2
        'FbFlagCheck
        Me.FbFlagCheck.AutoSize = True
        Me.FbFlagCheck.Enabled = False
        Me.FbFlagCheck.Location = New System.Drawing.Point(583, 3)
        Me.FbFlagCheck.Name = "chkFbFl"
        Me.FbFlagCheck.Size = New System.Drawing.Size(152, 17)
        Me.FbFlagCheck.TabIndex = 22
        Me.FbFlagCheck.TabStop = False
        Me.FbFlagCheck.Text = "FBデータを作成する"
        Me.FbFlagCheck.UseVisualStyleBackColor = True
        'Label3
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(487, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "FB作成区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseMnemonic = False
        'lblTekiNm2
        Me.lblTekiNm2.BackColor = System.Drawing.Color.White
        Me.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm2.Location = New System.Drawing.Point(334, 1)
        Me.lblTekiNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm2.Name = "lblTekiNm2"
        Me.lblTekiNm2.Size = New System.Drawing.Size(150, 19)
        Me.lblTekiNm2.TabIndex = 19
        Me.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm2.UseMnemonic = False
        'lblTekiNm1
        Me.lblTekiNm1.BackColor = System.Drawing.Color.White
        Me.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm1.Location = New System.Drawing.Point(184, 1)
        Me.lblTekiNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm1.Name = "lblTekiNm1"
        Me.lblTekiNm1.Size = New System.Drawing.Size(150, 19)
        Me.lblTekiNm1.TabIndex = 18
        Me.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm1.UseMnemonic = False
        'lblTekiCd
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(91, 19)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiCd.UseMnemonic = False
        'lblTekiyou_Title
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTekiyou_Title.UseMnemonic = False
        'pnlHdLine_3
        Me.pnlHdLine_3.Controls.Add(Me.lblTesuuryoFl)
        Me.pnlHdLine_3.Controls.Add(Me.lblTesuuryoFl_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblTegataSite)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTegataSite_Title)
        Me.pnlHdLine_3.Controls.Add(Me.BusinessRemarkLabel)
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(869, 21)
        Me.pnlHdLine_3.TabIndex = 1
        'lblTesuuryoFl
        Me.lblTesuuryoFl.AutoSize = True
        Me.lblTesuuryoFl.BackColor = System.Drawing.Color.Transparent
        Me.lblTesuuryoFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTesuuryoFl.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl.Location = New System.Drawing.Point(761, 4)
        Me.lblTesuuryoFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl.Name = "lblTesuuryoFl"
        Me.lblTesuuryoFl.Size = New System.Drawing.Size(63, 13)
        Me.lblTesuuryoFl.TabIndex = 17
        Me.lblTesuuryoFl.Text = "ＫＫ負担"
        Me.lblTesuuryoFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTesuuryoFl.UseMnemonic = False
        'lblTesuuryoFl_Title
        Me.lblTesuuryoFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTesuuryoFl_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTesuuryoFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTesuuryoFl_Title.Location = New System.Drawing.Point(670, 1)
        Me.lblTesuuryoFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTesuuryoFl_Title.Name = "lblTesuuryoFl_Title"
        Me.lblTesuuryoFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTesuuryoFl_Title.TabIndex = 16
        Me.lblTesuuryoFl_Title.Text = "手数料"
        Me.lblTesuuryoFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTesuuryoFl_Title.UseMnemonic = False
        'lblTegataSite
        Me.lblTegataSite.BackColor = System.Drawing.Color.Transparent
        Me.lblTegataSite.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTegataSite.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite.Location = New System.Drawing.Point(583, 1)
        Me.lblTegataSite.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite.Name = "lblTegataSite"
        Me.lblTegataSite.Size = New System.Drawing.Size(45, 19)
        Me.lblTegataSite.TabIndex = 15
        Me.lblTegataSite.Text = "999日"
        Me.lblTegataSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTegataSite.UseMnemonic = False
        'lblTanCd
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(90, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanCd.UseMnemonic = False
        'lblTegataSite_Title
        Me.lblTegataSite_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTegataSite_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTegataSite_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTegataSite_Title.Location = New System.Drawing.Point(487, 1)
        Me.lblTegataSite_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTegataSite_Title.Name = "lblTegataSite_Title"
        Me.lblTegataSite_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTegataSite_Title.TabIndex = 5
        Me.lblTegataSite_Title.Text = "手形サイト"
        Me.lblTegataSite_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTegataSite_Title.UseMnemonic = False
        'BusinessRemarkLabel
        Me.BusinessRemarkLabel.ForeColor = System.Drawing.Color.Black
        Me.BusinessRemarkLabel.Location = New System.Drawing.Point(320, 1)
        Me.BusinessRemarkLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BusinessRemarkLabel.Name = "lblJigyouRm"
        Me.BusinessRemarkLabel.Size = New System.Drawing.Size(80, 19)
        Me.BusinessRemarkLabel.TabIndex = 4
        Me.BusinessRemarkLabel.Text = "ＫＫＫＫＱ"
        Me.BusinessRemarkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessRemarkLabel.UseMnemonic = False
        'lblJigyou_Title
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyou_Title.UseMnemonic = False
        'lblTanRm
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(149, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanRm.UseMnemonic = False
        'lblTanto_Title
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanto_Title.UseMnemonic = False
        'pnlHdLine_1
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd)
        Me.pnlHdLine_1.Controls.Add(Me.VoucherDateLabel)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(869, 21)
        Me.pnlHdLine_1.TabIndex = 0
        'lblSimeYmd
        Me.lblSimeYmd.BackColor = System.Drawing.Color.White
        Me.lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd.Location = New System.Drawing.Point(320, 1)
        Me.lblSimeYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblSimeYmd.TabIndex = 14
        Me.lblSimeYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSimeYmd.UseMnemonic = False
        'VoucherDateLabel
        Me.VoucherDateLabel.BackColor = System.Drawing.Color.White
        Me.VoucherDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VoucherDateLabel.ForeColor = System.Drawing.Color.Black
        Me.VoucherDateLabel.Location = New System.Drawing.Point(90, 1)
        Me.VoucherDateLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.VoucherDateLabel.Name = "lblDenYmd"
        Me.VoucherDateLabel.Size = New System.Drawing.Size(120, 19)
        Me.VoucherDateLabel.TabIndex = 13
        Me.VoucherDateLabel.Text = "YYYY/MM/DD"
        Me.VoucherDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.VoucherDateLabel.UseMnemonic = False
        'lblSimeYmd_Title
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(230, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 7
        Me.lblSimeYmd_Title.Text = "支払締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSimeYmd_Title.UseMnemonic = False
        'lblDenYmd_Title
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "支払日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenYmd_Title.UseMnemonic = False
        'pnlSetumei
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(894, 27)
        Me.pnlSetumei.TabIndex = 2
        'lblSetumei
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(894, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSetumei.UseMnemonic = False
        'grpBd
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 185)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(892, 273)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        'pnlBd_Spd
        Me.pnlBd_Spd.Controls.Add(Me.Spreadsheet)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(766, 254)
        Me.pnlBd_Spd.TabIndex = 0
        'Spreadsheet
        Me.Spreadsheet.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ"
        Me.Spreadsheet.AllowUserZoom = False
        Me.Spreadsheet.AutoClipboard = False
        Me.Spreadsheet.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Spreadsheet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Spreadsheet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spreadsheet.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Spreadsheet.Location = New System.Drawing.Point(0, 0)
        Me.Spreadsheet.Name = "spd1"
        Me.Spreadsheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Spreadsheet.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.Spreadsheet.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.Spreadsheet.Size = New System.Drawing.Size(766, 254)
        Me.Spreadsheet.TabIndex = 8
        Me.Spreadsheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.Spreadsheet.SetViewportLeftColumn(0, 0, 2)
        Me.Spreadsheet.SetActiveViewport(0, 0, -1)
        'spd1_Main
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 45
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).ColumnSpan = 3
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = False
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 1).Value = "XXXXQXXXXQ"
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 3).Value = "YYYY/MM/DD"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 99999999999.0R
        NumberCellType1.MinimumValue = -99999999999.0R
        NumberCellType1.NegativeRed = True
        NumberCellType1.Separator = ","
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 4).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 4).Locked = True
        Me.spd1_Main.Cells.Get(1, 4).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 99999999999.0R
        NumberCellType2.MinimumValue = -99999999999.0R
        NumberCellType2.NegativeRed = True
        NumberCellType2.Separator = ","
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 5).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 5).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "取引口座"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "口座種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "手形No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "振出日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "手形期日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "支払額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "内未払額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "相殺得意先"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(0).Label = "税区分"
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 50.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(1).Label = "手形No"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 80.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Label = "振出日"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 80.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "手形期日"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 80.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "支払額"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 110.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "内未払額"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 110.0!
        Me.spd1_Main.Columns.Get(6).Label = "相殺得意先"
        Me.spd1_Main.Columns.Get(6).Width = 150.0!
        Me.spd1_Main.Columns.Get(7).Label = "ﾏｰｸ"
        Me.spd1_Main.Columns.Get(7).Width = 40.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        'pnlBd_Total
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblNotice)
        Me.pnlBd_Total.Controls.Add(Me.TotalAmountLabel)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBd_Total.Location = New System.Drawing.Point(769, 16)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(120, 254)
        Me.pnlBd_Total.TabIndex = 1
        'lblNotice
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(6, 6)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(110, 97)
        Me.lblNotice.TabIndex = 19
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示しています。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.UseMnemonic = False
        Me.lblNotice.Visible = False
        'TotalAmountLabel
        Me.TotalAmountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalAmountLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.TotalAmountLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TotalAmountLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TotalAmountLabel.ForeColor = System.Drawing.Color.Black
        Me.TotalAmountLabel.Location = New System.Drawing.Point(6, 232)
        Me.TotalAmountLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.TotalAmountLabel.Name = "lblGokeiKin"
        Me.TotalAmountLabel.Size = New System.Drawing.Size(110, 19)
        Me.TotalAmountLabel.TabIndex = 15
        Me.TotalAmountLabel.Text = "999,999,999"
        Me.TotalAmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TotalAmountLabel.UseMnemonic = False
        'lblGokeiKin_Title
        Me.lblGokeiKin_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(6, 213)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGokeiKin_Title.UseMnemonic = False
        'pnlRireki
        Me.pnlRireki.Controls.Add(Me.btnMoveLast)
        Me.pnlRireki.Controls.Add(Me.btnMoveNext)
        Me.pnlRireki.Controls.Add(Me.lblLogFl)
        Me.pnlRireki.Controls.Add(Me.MaintenanceDateLabel)
        Me.pnlRireki.Controls.Add(Me.InputPersonRemarkLabel)
        Me.pnlRireki.Controls.Add(Me.Label1)
        Me.pnlRireki.Controls.Add(Me.lblRirekiCnt)
        Me.pnlRireki.Controls.Add(Me.Label2)
        Me.pnlRireki.Controls.Add(Me.lblRirekiPos)
        Me.pnlRireki.Controls.Add(Me.btnMovePrevious)
        Me.pnlRireki.Controls.Add(Me.btnMoveFirst)
        Me.pnlRireki.Location = New System.Drawing.Point(244, 0)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(394, 42)
        Me.pnlRireki.TabIndex = 0
        'btnMoveLast
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(350, 3)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        'btnMoveNext
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(312, 3)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveNext.TabIndex = 17
        Me.btnMoveNext.Text = ">"
        Me.btnMoveNext.UseVisualStyleBackColor = False
        'lblLogFl
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(250, 21)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(57, 19)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLogFl.UseMnemonic = False
        'MaintenanceDateLabel
        Me.MaintenanceDateLabel.BackColor = System.Drawing.Color.White
        Me.MaintenanceDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MaintenanceDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenanceDateLabel.ForeColor = System.Drawing.Color.Black
        Me.MaintenanceDateLabel.Location = New System.Drawing.Point(89, 21)
        Me.MaintenanceDateLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MaintenanceDateLabel.Name = "lblMntYmd"
        Me.MaintenanceDateLabel.Size = New System.Drawing.Size(148, 19)
        Me.MaintenanceDateLabel.TabIndex = 15
        Me.MaintenanceDateLabel.Text = "YYYY/DD/DD HH:MM:SS"
        Me.MaintenanceDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MaintenanceDateLabel.UseMnemonic = False
        'InputPersonRemarkLabel
        Me.InputPersonRemarkLabel.BackColor = System.Drawing.Color.White
        Me.InputPersonRemarkLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InputPersonRemarkLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InputPersonRemarkLabel.ForeColor = System.Drawing.Color.Black
        Me.InputPersonRemarkLabel.Location = New System.Drawing.Point(227, 1)
        Me.InputPersonRemarkLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.InputPersonRemarkLabel.Name = "lblInpManRm"
        Me.InputPersonRemarkLabel.Size = New System.Drawing.Size(80, 19)
        Me.InputPersonRemarkLabel.TabIndex = 14
        Me.InputPersonRemarkLabel.Text = "ＫＫＫＫＱ"
        Me.InputPersonRemarkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InputPersonRemarkLabel.UseMnemonic = False
        'Label1
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(189, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "件中"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseMnemonic = False
        'lblRirekiCnt
        Me.lblRirekiCnt.BackColor = System.Drawing.Color.White
        Me.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiCnt.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiCnt.Location = New System.Drawing.Point(157, 1)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiCnt.UseMnemonic = False
        'Label2
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(121, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "件目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.UseMnemonic = False
        'lblRirekiPos
        Me.lblRirekiPos.BackColor = System.Drawing.Color.White
        Me.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiPos.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiPos.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiPos.Location = New System.Drawing.Point(89, 1)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiPos.UseMnemonic = False
        'btnMovePrevious
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(46, 3)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(37, 35)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        'btnMoveFirst
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(8, 3)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        'MaintenanceProgramIdLabel
        Me.MaintenanceProgramIdLabel.AutoSize = True
        Me.MaintenanceProgramIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintenanceProgramIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenanceProgramIdLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintenanceProgramIdLabel.Location = New System.Drawing.Point(840, 7)
        Me.MaintenanceProgramIdLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintenanceProgramIdLabel.Name = "lblMntPgId"
        Me.MaintenanceProgramIdLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintenanceProgramIdLabel.TabIndex = 69
        Me.MaintenanceProgramIdLabel.Text = "更新PGID"
        Me.MaintenanceProgramIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'MaintenancePcNameLabel
        Me.MaintenancePcNameLabel.AutoSize = True
        Me.MaintenancePcNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintenancePcNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenancePcNameLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintenancePcNameLabel.Location = New System.Drawing.Point(840, 24)
        Me.MaintenancePcNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintenancePcNameLabel.Name = "lblMntPcNm"
        Me.MaintenancePcNameLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintenancePcNameLabel.TabIndex = 70
        Me.MaintenancePcNameLabel.Text = "更新PC名"
        Me.MaintenancePcNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'pnlHdLine_FilePath
        Me.pnlHdLine_FilePath.Controls.Add(Me.lblFilePath)
        Me.pnlHdLine_FilePath.Controls.Add(Me.lblFilePath_Title)
        Me.pnlHdLine_FilePath.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_FilePath.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_FilePath.Name = "pnlHdLine_FilePath"
        Me.pnlHdLine_FilePath.Size = New System.Drawing.Size(869, 21)
        Me.pnlHdLine_FilePath.TabIndex = 102
        'lblFilePath
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(93, 4)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(77, 13)
        Me.lblFilePath.TabIndex = 20
        Me.lblFilePath.Text = "LinkLabel1"
        'lblFilePath_Title
        Me.lblFilePath_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFilePath_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFilePath_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFilePath_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblFilePath_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFilePath_Title.Name = "lblFilePath_Title"
        Me.lblFilePath_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblFilePath_Title.TabIndex = 19
        Me.lblFilePath_Title.Text = "ファイル"
        Me.lblFilePath_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFilePath_Title.UseMnemonic = False
        'PaymentHistoryForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(894, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(550, 510)
        Me.Name = "FRM_DR81_001"
        Me.Text = "支払更新履歴照会"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlShaDenSyuFl.ResumeLayout(False)
        Me.pnlShaDenSyuFl.PerformLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_SirDen.ResumeLayout(False)
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_7.PerformLayout()
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlHdLine_3.PerformLayout()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.Spreadsheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.pnlHdLine_FilePath.ResumeLayout(False)
        Me.pnlHdLine_FilePath.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
