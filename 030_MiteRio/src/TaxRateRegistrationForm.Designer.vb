Partial Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NumberSignDisplayField1 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField1 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim CultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxRateRegistrationForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnKazeiDel = New System.Windows.Forms.Button()
        Me.btnKazeiAdd = New System.Windows.Forms.Button()
        Me.KazeiCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.UsageKindCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TaxRateKindCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PaymentKindCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MinisterTaxKindText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.CommissionerTaxKindText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.KazeiShortNameText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTitle_DaijinZeikbn = New System.Windows.Forms.Label()
        Me.lblTitle_BugyoIZeikbn = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKazeiNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboZeibun = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.MainSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.KazeiCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        CType(Me.UsageKindCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TaxRateKindCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentKindCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinisterTaxKindText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommissionerTaxKindText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KazeiShortNameText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKazeiNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeibun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 371)
        Me.pnlFoot.Size = New System.Drawing.Size(931, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(931, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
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
        Me.pnl1.Size = New System.Drawing.Size(931, 310)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(819, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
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
        Me.grpKey.Size = New System.Drawing.Size(929, 43)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "課税区分指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.Button1)
        Me.pnlKey.Controls.Add(Me.btnKazeiDel)
        Me.pnlKey.Controls.Add(Me.btnKazeiAdd)
        Me.pnlKey.Controls.Add(Me.KazeiCombo)
        Me.pnlKey.Controls.Add(Me.Label1)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(923, 24)
        Me.pnlKey.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(330, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "表示"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnKazeiDel
        '
        Me.btnKazeiDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKazeiDel.ForeColor = System.Drawing.Color.White
        Me.btnKazeiDel.Location = New System.Drawing.Point(637, 1)
        Me.btnKazeiDel.Name = "btnKazeiDel"
        Me.btnKazeiDel.Size = New System.Drawing.Size(135, 23)
        Me.btnKazeiDel.TabIndex = 3
        Me.btnKazeiDel.Text = "課税区分削除(&D)"
        Me.btnKazeiDel.UseVisualStyleBackColor = False
        '
        'btnKazeiAdd
        '
        Me.btnKazeiAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKazeiAdd.ForeColor = System.Drawing.Color.White
        Me.btnKazeiAdd.Location = New System.Drawing.Point(496, 1)
        Me.btnKazeiAdd.Name = "btnKazeiAdd"
        Me.btnKazeiAdd.Size = New System.Drawing.Size(135, 23)
        Me.btnKazeiAdd.TabIndex = 2
        Me.btnKazeiAdd.Text = "課税区分追加(&A)"
        Me.btnKazeiAdd.UseVisualStyleBackColor = False
        '
        'KazeiCombo
        '
        Me.KazeiCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.KazeiCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.KazeiCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.KazeiCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.KazeiCombo.DropDown.AllowResize = False
        Me.KazeiCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KazeiCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.KazeiCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.KazeiCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.KazeiCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.KazeiCombo.ListHeaderPane.Visible = False
        Me.KazeiCombo.Location = New System.Drawing.Point(70, 4)
        Me.KazeiCombo.Name = "cboKazei"
        Me.KazeiCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.KazeiCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.KazeiCombo}, New String() {"SwitchDropDown"}))
        Me.KazeiCombo.Size = New System.Drawing.Size(260, 19)
        Me.KazeiCombo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "課税区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 43)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(929, 113)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.UsageKindCombo)
        Me.pnlHd.Controls.Add(Me.Label27)
        Me.pnlHd.Controls.Add(Me.TaxRateKindCombo)
        Me.pnlHd.Controls.Add(Me.Label7)
        Me.pnlHd.Controls.Add(Me.txtBikou)
        Me.pnlHd.Controls.Add(Me.Label6)
        Me.pnlHd.Controls.Add(Me.PaymentKindCombo)
        Me.pnlHd.Controls.Add(Me.Label5)
        Me.pnlHd.Controls.Add(Me.MinisterTaxKindText)
        Me.pnlHd.Controls.Add(Me.CommissionerTaxKindText)
        Me.pnlHd.Controls.Add(Me.KazeiShortNameText)
        Me.pnlHd.Controls.Add(Me.lblTitle_DaijinZeikbn)
        Me.pnlHd.Controls.Add(Me.lblTitle_BugyoIZeikbn)
        Me.pnlHd.Controls.Add(Me.Label4)
        Me.pnlHd.Controls.Add(Me.txtKazeiNm)
        Me.pnlHd.Controls.Add(Me.Label3)
        Me.pnlHd.Controls.Add(Me.cboZeibun)
        Me.pnlHd.Controls.Add(Me.Label2)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(923, 94)
        Me.pnlHd.TabIndex = 0
        '
        'UsageKindCombo
        '
        Me.UsageKindCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.UsageKindCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.UsageKindCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.UsageKindCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.UsageKindCombo.DropDown.AllowResize = False
        Me.UsageKindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UsageKindCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.UsageKindCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.UsageKindCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.UsageKindCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.UsageKindCombo.ListHeaderPane.Visible = False
        Me.UsageKindCombo.Location = New System.Drawing.Point(499, 42)
        Me.UsageKindCombo.Name = "cboSiyoKbn"
        Me.UsageKindCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.UsageKindCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.UsageKindCombo}, New String() {"SwitchDropDown"}))
        Me.UsageKindCombo.Size = New System.Drawing.Size(100, 19)
        Me.UsageKindCombo.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(422, 42)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(79, 19)
        Me.Label27.TabIndex = 89
        Me.Label27.Text = "使用区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TaxRateKindCombo
        '
        Me.TaxRateKindCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.TaxRateKindCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.TaxRateKindCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.TaxRateKindCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.TaxRateKindCombo.DropDown.AllowResize = False
        Me.TaxRateKindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxRateKindCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.TaxRateKindCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TaxRateKindCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.TaxRateKindCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.TaxRateKindCombo.ListHeaderPane.Visible = False
        Me.TaxRateKindCombo.Location = New System.Drawing.Point(331, 43)
        Me.TaxRateKindCombo.Name = "cboZeiRitKbn"
        Me.TaxRateKindCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.TaxRateKindCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.TaxRateKindCombo}, New String() {"SwitchDropDown"}))
        Me.TaxRateKindCombo.Size = New System.Drawing.Size(85, 19)
        Me.TaxRateKindCombo.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(253, 43)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 19)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "税率区分"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBikou.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBikou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBikou.DropDown.AllowDrop = False
        Me.txtBikou.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtBikou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(100, 64)
        Me.txtBikou.MaxLength = 20
        Me.txtBikou.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(150, 19)
        Me.txtBikou.TabIndex = 7
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(0, 64)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 19)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "備考"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PaymentKindCombo
        '
        Me.PaymentKindCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.PaymentKindCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.PaymentKindCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.PaymentKindCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.PaymentKindCombo.DropDown.AllowResize = False
        Me.PaymentKindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaymentKindCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.PaymentKindCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.PaymentKindCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.PaymentKindCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.PaymentKindCombo.ListHeaderPane.Visible = False
        Me.PaymentKindCombo.Location = New System.Drawing.Point(100, 43)
        Me.PaymentKindCombo.Name = "cboHukbn"
        Me.PaymentKindCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.PaymentKindCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.PaymentKindCombo}, New String() {"SwitchDropDown"}))
        Me.PaymentKindCombo.Size = New System.Drawing.Size(100, 19)
        Me.PaymentKindCombo.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(0, 43)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 19)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "仮払仮受区分"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MinisterTaxKindText
        '
        Me.MinisterTaxKindText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.MinisterTaxKindText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.MinisterTaxKindText.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.MinisterTaxKindText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.MinisterTaxKindText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.MinisterTaxKindText.DisabledForeColor = System.Drawing.Color.Black
        Me.MinisterTaxKindText.DropDown.AllowDrop = False
        Me.MinisterTaxKindText.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.MinisterTaxKindText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.MinisterTaxKindText.Format = "#9"
        Me.MinisterTaxKindText.HighlightText = True
        Me.MinisterTaxKindText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MinisterTaxKindText.Location = New System.Drawing.Point(536, 64)
        Me.MinisterTaxKindText.MaxLength = 3
        Me.MinisterTaxKindText.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.MinisterTaxKindText.Name = "txtDaijinZeikbn"
        Me.MinisterTaxKindText.Size = New System.Drawing.Size(40, 19)
        Me.MinisterTaxKindText.TabIndex = 9
        Me.MinisterTaxKindText.Text = "12"
        '
        'CommissionerTaxKindText
        '
        Me.CommissionerTaxKindText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.CommissionerTaxKindText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.CommissionerTaxKindText.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.CommissionerTaxKindText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CommissionerTaxKindText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CommissionerTaxKindText.DisabledForeColor = System.Drawing.Color.Black
        Me.CommissionerTaxKindText.DropDown.AllowDrop = False
        Me.CommissionerTaxKindText.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.CommissionerTaxKindText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.CommissionerTaxKindText.Format = "9"
        Me.CommissionerTaxKindText.HighlightText = True
        Me.CommissionerTaxKindText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.CommissionerTaxKindText.Location = New System.Drawing.Point(367, 64)
        Me.CommissionerTaxKindText.MaxLength = 4
        Me.CommissionerTaxKindText.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.CommissionerTaxKindText.Name = "txtBugyoIZeikbn"
        Me.CommissionerTaxKindText.Size = New System.Drawing.Size(40, 19)
        Me.CommissionerTaxKindText.TabIndex = 8
        Me.CommissionerTaxKindText.Text = "1234"
        '
        'KazeiShortNameText
        '
        Me.KazeiShortNameText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.KazeiShortNameText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.KazeiShortNameText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.KazeiShortNameText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.KazeiShortNameText.DisabledForeColor = System.Drawing.Color.Black
        Me.KazeiShortNameText.DropDown.AllowDrop = False
        Me.KazeiShortNameText.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.KazeiShortNameText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.KazeiShortNameText.HighlightText = True
        Me.KazeiShortNameText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.KazeiShortNameText.Location = New System.Drawing.Point(375, 22)
        Me.KazeiShortNameText.MaxLength = 4
        Me.KazeiShortNameText.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.KazeiShortNameText.Name = "txtKazeiRm"
        Me.KazeiShortNameText.Size = New System.Drawing.Size(40, 19)
        Me.KazeiShortNameText.TabIndex = 3
        Me.KazeiShortNameText.Text = "ＫＫ"
        '
        'lblTitle_DaijinZeikbn
        '
        Me.lblTitle_DaijinZeikbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_DaijinZeikbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle_DaijinZeikbn.ForeColor = System.Drawing.Color.Black
        Me.lblTitle_DaijinZeikbn.Location = New System.Drawing.Point(422, 64)
        Me.lblTitle_DaijinZeikbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTitle_DaijinZeikbn.Name = "lblTitle_DaijinZeikbn"
        Me.lblTitle_DaijinZeikbn.Size = New System.Drawing.Size(114, 19)
        Me.lblTitle_DaijinZeikbn.TabIndex = 14
        Me.lblTitle_DaijinZeikbn.Text = "大臣用税区分"
        Me.lblTitle_DaijinZeikbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_BugyoIZeikbn
        '
        Me.lblTitle_BugyoIZeikbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_BugyoIZeikbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle_BugyoIZeikbn.ForeColor = System.Drawing.Color.Black
        Me.lblTitle_BugyoIZeikbn.Location = New System.Drawing.Point(253, 64)
        Me.lblTitle_BugyoIZeikbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTitle_BugyoIZeikbn.Name = "lblTitle_BugyoIZeikbn"
        Me.lblTitle_BugyoIZeikbn.Size = New System.Drawing.Size(114, 19)
        Me.lblTitle_BugyoIZeikbn.TabIndex = 14
        Me.lblTitle_BugyoIZeikbn.Text = "奉行i用税区分"
        Me.lblTitle_BugyoIZeikbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(330, 22)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 19)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "略名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKazeiNm
        '
        Me.txtKazeiNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKazeiNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKazeiNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKazeiNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKazeiNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKazeiNm.DropDown.AllowDrop = False
        Me.txtKazeiNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKazeiNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKazeiNm.HighlightText = True
        Me.txtKazeiNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKazeiNm.Location = New System.Drawing.Point(100, 22)
        Me.txtKazeiNm.MaxLength = 30
        Me.txtKazeiNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKazeiNm.Name = "txtKazeiNm"
        Me.txtKazeiNm.Size = New System.Drawing.Size(220, 19)
        Me.txtKazeiNm.TabIndex = 2
        Me.txtKazeiNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(0, 22)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 19)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "課税区分名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeibun
        '
        Me.cboZeibun.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboZeibun.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeibun.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboZeibun.DisabledForeColor = System.Drawing.Color.Black
        Me.cboZeibun.DropDown.AllowResize = False
        Me.cboZeibun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeibun.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboZeibun.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboZeibun.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboZeibun.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboZeibun.ListHeaderPane.Visible = False
        Me.cboZeibun.Location = New System.Drawing.Point(100, 1)
        Me.cboZeibun.Name = "cboZeibun"
        Me.cboZeibun.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboZeibun, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboZeibun}, New String() {"SwitchDropDown"}))
        Me.cboZeibun.Size = New System.Drawing.Size(100, 19)
        Me.cboZeibun.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 19)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "課税区分分類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 344)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(931, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(931, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 156)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(929, 152)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "施行日別税率"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.MainSpread)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(923, 133)
        Me.pnlBd_Spd.TabIndex = 0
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
        Me.txtEditorStr_Cd.DropDown.AllowDrop = False
        Me.txtEditorStr_Cd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Cd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(38, 70)
        Me.txtEditorStr_Cd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(349, 70)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtEditorYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtEditorYmd}, New String() {"SwitchDropDown"}))
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.Spin.SpinOnKeys = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 7, 1, 15, 34, 35, 0)
        Me.txtEditorYmd.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        NumberIntegerPartDisplayField1.GroupSizes = New Integer() {3, 3, 0}
        Me.txtEditorNum.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField1, NumberIntegerPartDisplayField1})
        Me.txtEditorNum.Fields.DecimalPart.MaxDigits = 0
        Me.txtEditorNum.Fields.IntegerPart.GroupSizes = New Integer() {3, 3, 0}
        Me.txtEditorNum.Fields.IntegerPart.MaxDigits = 9
        Me.txtEditorNum.Fields.IntegerPart.MinDigits = 1
        Me.txtEditorNum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(223, 70)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtEditorNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Delete}, New Object() {Me.txtEditorNum}, New String() {"SetZero"}))
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Nm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.DropDown.AllowDrop = False
        Me.txtEditorStr_Nm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Nm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(113, 70)
        Me.txtEditorStr_Nm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'MainSpread
        '
        Me.MainSpread.AccessibleDescription = "spd1, Main, Row 0, Column 0, False"
        Me.MainSpread.AllowUserZoom = False
        Me.MainSpread.AutoClipboard = False
        Me.MainSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.MainSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MainSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MainSpread.Location = New System.Drawing.Point(0, 0)
        Me.MainSpread.Name = "spd1"
        Me.MainSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainSpread.SelectionBlockOptions = CType(0, FarPoint.Win.Spread.SelectionBlockOptions)
        Me.MainSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.MainSpread.Size = New System.Drawing.Size(923, 133)
        Me.MainSpread.TabIndex = 8
        Me.MainSpread.SetViewportLeftColumn(0, 0, 3)
        Me.MainSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 40
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 47
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Locked = True
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).Value = "YYYY/MM/DD ▼"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 999999999.0R
        NumberCellType1.MinimumValue = -999999999.0R
        NumberCellType1.NegativeRed = True
        NumberCellType1.Separator = ","
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 2).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 2).Value = 999
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 999999999.0R
        NumberCellType2.MinimumValue = -999999999.0R
        NumberCellType2.NegativeRed = True
        NumberCellType2.Separator = ","
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 3).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 3).Value = 999
        Me.spd1_Main.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "施行日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "消費税等率(%)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "内地方消費税率(%)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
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
        Me.spd1_Main.Columns.Get(1).Width = 99.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 80.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 80.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 3
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 30.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'GcShortcut1
        '
        '
        'TaxRateRegistrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(931, 413)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(445, 380)
        Me.Name = "FRM_M01_001"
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
        CType(Me.KazeiCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        CType(Me.UsageKindCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TaxRateKindCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentKindCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinisterTaxKindText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommissionerTaxKindText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KazeiShortNameText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKazeiNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeibun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
