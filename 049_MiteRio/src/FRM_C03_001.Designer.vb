Partial Class FRM_C03_001
    Inherits MiteRio.FRM_COM01_001

    '''<summary>
    '''Requiredメソッド - デザイナーのサポートに必要なメソッドです。このメソッドの内容を
    '''コード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim NumberSignDisplayField5 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField
        Dim NumberIntegerPartDisplayField6 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C03_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.grpKey = New System.Windows.Forms.GroupBox
        Me.pnlKey = New System.Windows.Forms.Panel
        Me.cboDenBnr = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpHd = New System.Windows.Forms.GroupBox
        Me.pnlHd = New System.Windows.Forms.Panel
        Me.lblMaxNo = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtEiqNo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboSaibanhou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.grpBd = New System.Windows.Forms.GroupBox
        Me.pnlBd_Spd = New System.Windows.Forms.Panel
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spd1 = New FarPoint.Win.Spread.FpSpread
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.cboDenBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        CType(Me.txtEiqNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSaibanhou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 371)
        Me.pnlFoot.Size = New System.Drawing.Size(1184, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(1184, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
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
        Me.pnl1.Size = New System.Drawing.Size(1184, 310)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1072, 12)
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
        Me.grpKey.Size = New System.Drawing.Size(1182, 43)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票分類指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.cboDenBnr)
        Me.pnlKey.Controls.Add(Me.Label1)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1176, 24)
        Me.pnlKey.TabIndex = 0
        '
        'cboDenBnr
        '
        Me.cboDenBnr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboDenBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenBnr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboDenBnr.DisabledForeColor = System.Drawing.Color.Black
        Me.cboDenBnr.DropDown.AllowResize = False
        Me.cboDenBnr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenBnr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboDenBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboDenBnr.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboDenBnr.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboDenBnr.ListHeaderPane.Visible = False
        Me.cboDenBnr.Location = New System.Drawing.Point(70, 1)
        Me.cboDenBnr.Name = "cboDenBnr"
        Me.cboDenBnr.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboDenBnr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New System.Object() {Me.cboDenBnr}, New String() {"SwitchDropDown"}))
        Me.cboDenBnr.Size = New System.Drawing.Size(70, 19)
        Me.cboDenBnr.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "伝票分類"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 43)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1182, 43)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.lblMaxNo)
        Me.pnlHd.Controls.Add(Me.Label4)
        Me.pnlHd.Controls.Add(Me.txtEiqNo)
        Me.pnlHd.Controls.Add(Me.Label3)
        Me.pnlHd.Controls.Add(Me.cboSaibanhou)
        Me.pnlHd.Controls.Add(Me.Label2)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1176, 24)
        Me.pnlHd.TabIndex = 0
        '
        'lblMaxNo
        '
        Me.lblMaxNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblMaxNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMaxNo.Location = New System.Drawing.Point(450, 1)
        Me.lblMaxNo.Name = "lblMaxNo"
        Me.lblMaxNo.Size = New System.Drawing.Size(75, 19)
        Me.lblMaxNo.TabIndex = 28
        Me.lblMaxNo.Text = "999999999"
        Me.lblMaxNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(355, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 19)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "採番範囲上限"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEiqNo
        '
        Me.txtEiqNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEiqNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEiqNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEiqNo.DisabledForeColor = System.Drawing.Color.Black
        NumberIntegerPartDisplayField6.GroupSizes = New Integer(0) {}
        Me.txtEiqNo.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField5, NumberIntegerPartDisplayField6})
        Me.txtEiqNo.Fields.DecimalPart.MaxDigits = 0
        Me.txtEiqNo.Fields.IntegerPart.GroupSeparator = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEiqNo.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtEiqNo.Fields.IntegerPart.MaxDigits = 9
        Me.txtEiqNo.Fields.IntegerPart.MinDigits = 1
        Me.txtEiqNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEiqNo.HighlightText = True
        Me.txtEiqNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEiqNo.Location = New System.Drawing.Point(250, 1)
        Me.txtEiqNo.Name = "txtEiqNo"
        Me.txtEiqNo.orgDisableArrowKeys = False
        Me.txtEiqNo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEiqNo.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEiqNo.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtEiqNo.Size = New System.Drawing.Size(75, 19)
        Me.txtEiqNo.TabIndex = 11
        Me.txtEiqNo.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(180, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "永久連番"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSaibanhou
        '
        Me.cboSaibanhou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSaibanhou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSaibanhou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSaibanhou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSaibanhou.DropDown.AllowResize = False
        Me.cboSaibanhou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSaibanhou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSaibanhou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSaibanhou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSaibanhou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSaibanhou.ListHeaderPane.Visible = False
        Me.cboSaibanhou.Location = New System.Drawing.Point(70, 1)
        Me.cboSaibanhou.Name = "cboSaibanhou"
        Me.cboSaibanhou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboSaibanhou, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New System.Object() {Me.cboSaibanhou}, New String() {"SwitchDropDown"}))
        Me.cboSaibanhou.Size = New System.Drawing.Size(85, 19)
        Me.cboSaibanhou.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "採番方法"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 344)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1184, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1184, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 86)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1182, 222)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "年度別採番情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1176, 203)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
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
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(88, 74)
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
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(399, 74)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.Spin.SpinOnKeys = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 6, 21, 14, 51, 45, 0)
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
        Me.txtEditorNum.Location = New System.Drawing.Point(273, 74)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = False
        Me.txtEditorNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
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
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Nm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(163, 74)
        Me.txtEditorStr_Nm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, "
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1176, 203)
        Me.spd1.TabIndex = 8
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 43
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 47
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 4).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 6).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 7).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 8).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 9).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 10).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 10).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 11).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 11).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 11).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 12).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 12).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 12).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 13).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spd1_Main.Cells.Get(0, 13).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 13).Value = "999999999"
        Me.spd1_Main.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "決算年月日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "年次連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 12
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "月次連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "決算年月日"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "1月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "2月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "3月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "4月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "5月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "6月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "7月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "8月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "9月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "10月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "11月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "12月目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 19.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "決算年月日"
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 90.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 80.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Label = "1月目"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 80.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "2月目"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 80.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "3月目"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 80.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "4月目"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 80.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "5月目"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 80.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Label = "6月目"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 80.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "7月目"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 80.0!
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "8月目"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 80.0!
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Label = "9月目"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 80.0!
        Me.spd1_Main.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Label = "10月目"
        Me.spd1_Main.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Width = 80.0!
        Me.spd1_Main.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(12).Label = "11月目"
        Me.spd1_Main.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(12).Width = 80.0!
        Me.spd1_Main.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(13).Label = "12月目"
        Me.spd1_Main.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(13).Width = 80.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = True
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 29.0!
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
        'FRM_C03_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1184, 413)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(360, 330)
        Me.Name = "FRM_C03_001"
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
        CType(Me.cboDenBnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        CType(Me.txtEiqNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSaibanhou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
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
