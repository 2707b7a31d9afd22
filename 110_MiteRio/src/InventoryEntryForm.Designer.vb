Partial Class InventoryEntryForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventoryEntryForm))
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.txtSyuSoukoCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtNyuSoukoCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNyuSoukoRm = New System.Windows.Forms.Label()
        Me.lblNyuSouko_Title = New System.Windows.Forms.Label()
        Me.lblSyuSoukoRm = New System.Windows.Forms.Label()
        Me.lblSyuSouko_Title = New System.Windows.Forms.Label()
        Me.cboSyoriKbn = New Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDenNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.txtTekiNm2 = New Ctl_GcColorText(Me.components)
        Me.txtTekiNm1 = New Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.txtIdoSoukoCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.BusinessNameLabel = New System.Windows.Forms.Label()
        Me.lblIdoSoukoRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblIdoSouko_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.txtInYmd = New Ctl_GcColorDate(Me.components)
        Me.lblInYmd_Title = New System.Windows.Forms.Label()
        Me.txtOutYmd = New Ctl_GcColorDate(Me.components)
        Me.lblOutYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.cboEditor_Bikou = New Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.MainSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblSurSum = New System.Windows.Forms.Label()
        Me.lblSurSum_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StockMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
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
        CType(Me.txtSyuSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNyuSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSyoriKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtIdoSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtInYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOutYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        'pnlFoot
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(1102, 42)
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
        'btnF5
        Me.btnF5.Text = "更新"
        'btnF11
        Me.btnF11.Text = ""
        'btnF8
        Me.btnF8.Text = "修正"
        'btnF10
        Me.btnF10.Text = "複写"
        'pnlTitle
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1102, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        'lblFrmTitle
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        'pnl1
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.HeaderGroup)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1102, 460)
        Me.pnl1.TabIndex = 1
        'Ani_ProgressRev1
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(457, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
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
        Me.grpKey.Size = New System.Drawing.Size(1100, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        'pnlKey
        Me.pnlKey.Controls.Add(Me.txtSyuSoukoCd)
        Me.pnlKey.Controls.Add(Me.txtNyuSoukoCd)
        Me.pnlKey.Controls.Add(Me.lblNyuSoukoRm)
        Me.pnlKey.Controls.Add(Me.lblNyuSouko_Title)
        Me.pnlKey.Controls.Add(Me.lblSyuSoukoRm)
        Me.pnlKey.Controls.Add(Me.lblSyuSouko_Title)
        Me.pnlKey.Controls.Add(Me.cboSyoriKbn)
        Me.pnlKey.Controls.Add(Me.Label3)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1094, 45)
        Me.pnlKey.TabIndex = 0
        'txtSyuSoukoCd
        Me.txtSyuSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSyuSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSyuSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSyuSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSyuSoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSyuSoukoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSyuSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSyuSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSyuSoukoCd.Format = "Aa9"
        Me.txtSyuSoukoCd.HighlightText = True
        Me.txtSyuSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyuSoukoCd.Location = New System.Drawing.Point(613, 1)
        Me.txtSyuSoukoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSyuSoukoCd.MaxLength = 14
        Me.txtSyuSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSyuSoukoCd.Name = "txtSyuSoukoCd"
        Me.txtSyuSoukoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtSyuSoukoCd.Size = New System.Drawing.Size(75, 19)
        Me.txtSyuSoukoCd.TabIndex = 5
        Me.txtSyuSoukoCd.Text = "XXXX"
        'DropDownButton3
        Me.DropDownButton3.Name = "DropDownButton3"
        'txtNyuSoukoCd
        Me.txtNyuSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNyuSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNyuSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNyuSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNyuSoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNyuSoukoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNyuSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNyuSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNyuSoukoCd.Format = "Aa9"
        Me.txtNyuSoukoCd.HighlightText = True
        Me.txtNyuSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNyuSoukoCd.Location = New System.Drawing.Point(613, 22)
        Me.txtNyuSoukoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNyuSoukoCd.MaxLength = 14
        Me.txtNyuSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNyuSoukoCd.Name = "txtNyuSoukoCd"
        Me.txtNyuSoukoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtNyuSoukoCd.Size = New System.Drawing.Size(75, 19)
        Me.txtNyuSoukoCd.TabIndex = 8
        Me.txtNyuSoukoCd.Text = "XXXX"
        'DropDownButton2
        Me.DropDownButton2.Name = "DropDownButton2"
        'lblNyuSoukoRm
        Me.lblNyuSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblNyuSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSoukoRm.Location = New System.Drawing.Point(688, 22)
        Me.lblNyuSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNyuSoukoRm.Name = "lblNyuSoukoRm"
        Me.lblNyuSoukoRm.Size = New System.Drawing.Size(80, 19)
        Me.lblNyuSoukoRm.TabIndex = 9
        Me.lblNyuSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblNyuSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblNyuSouko_Title
        Me.lblNyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSouko_Title.Location = New System.Drawing.Point(523, 22)
        Me.lblNyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNyuSouko_Title.Name = "lblNyuSouko_Title"
        Me.lblNyuSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNyuSouko_Title.TabIndex = 7
        Me.lblNyuSouko_Title.Text = "入庫倉庫"
        Me.lblNyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblSyuSoukoRm
        Me.lblSyuSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblSyuSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSoukoRm.Location = New System.Drawing.Point(688, 1)
        Me.lblSyuSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyuSoukoRm.Name = "lblSyuSoukoRm"
        Me.lblSyuSoukoRm.Size = New System.Drawing.Size(80, 19)
        Me.lblSyuSoukoRm.TabIndex = 6
        Me.lblSyuSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSyuSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblSyuSouko_Title
        Me.lblSyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSouko_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblSyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyuSouko_Title.Name = "lblSyuSouko_Title"
        Me.lblSyuSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSyuSouko_Title.TabIndex = 4
        Me.lblSyuSouko_Title.Text = "出庫倉庫"
        Me.lblSyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cboSyoriKbn
        Me.cboSyoriKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSyoriKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSyoriKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSyoriKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSyoriKbn.DropDown.AllowResize = False
        Me.cboSyoriKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSyoriKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSyoriKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSyoriKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSyoriKbn.ListHeaderPane.Visible = False
        Me.cboSyoriKbn.Location = New System.Drawing.Point(340, 1)
        Me.cboSyoriKbn.Name = "cboSyoriKbn"
        Me.cboSyoriKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSyoriKbn.Size = New System.Drawing.Size(101, 19)
        Me.cboSyoriKbn.Spin.Wrap = False
        Me.cboSyoriKbn.TabIndex = 3
        'Label3
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(249, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "処理区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtDenNo
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(101, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        'DropDownButton1
        Me.DropDownButton1.Name = "DropDownButton1"
        'lblDenNo_Title
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'HeaderGroup
        Me.HeaderGroup.BackColor = System.Drawing.Color.Transparent
        Me.HeaderGroup.Controls.Add(Me.HeaderPanel)
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 64)
        Me.HeaderGroup.Name = "grpHd"
        Me.HeaderGroup.Size = New System.Drawing.Size(1100, 91)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.TabStop = False
        Me.HeaderGroup.Text = "基本情報"
        'HeaderPanel
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_3)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_2)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_1)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 16)
        Me.HeaderPanel.Name = "pnlHd"
        Me.HeaderPanel.Size = New System.Drawing.Size(1094, 72)
        Me.HeaderPanel.TabIndex = 0
        'pnlHdLine_3
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1094, 21)
        Me.pnlHdLine_3.TabIndex = 5
        'txtTekiNm2
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(357, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(159, 19)
        Me.txtTekiNm2.TabIndex = 3
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        'txtTekiNm1
        Me.txtTekiNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(159, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        'txtTekiCd
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtTekiCd.Size = New System.Drawing.Size(101, 19)
        Me.txtTekiCd.TabIndex = 1
        Me.txtTekiCd.Text = "XXXXQXX"
        'DropDownButton6
        Me.DropDownButton6.Name = "DropDownButton6"
        'lblTekiyou_Title
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlHdLine_2
        Me.pnlHdLine_2.Controls.Add(Me.txtIdoSoukoCd)
        Me.pnlHdLine_2.Controls.Add(Me.BusinessNameLabel)
        Me.pnlHdLine_2.Controls.Add(Me.lblIdoSoukoRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblIdoSouko_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1094, 21)
        Me.pnlHdLine_2.TabIndex = 1
        'txtIdoSoukoCd
        Me.txtIdoSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtIdoSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtIdoSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtIdoSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtIdoSoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtIdoSoukoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtIdoSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtIdoSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtIdoSoukoCd.Format = "Aa9"
        Me.txtIdoSoukoCd.HighlightText = True
        Me.txtIdoSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIdoSoukoCd.Location = New System.Drawing.Point(613, 1)
        Me.txtIdoSoukoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtIdoSoukoCd.MaxLength = 14
        Me.txtIdoSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtIdoSoukoCd.Name = "txtIdoSoukoCd"
        Me.txtIdoSoukoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtIdoSoukoCd.Size = New System.Drawing.Size(75, 19)
        Me.txtIdoSoukoCd.TabIndex = 12
        Me.txtIdoSoukoCd.Text = "XXXX"
        'DropDownButton4
        Me.DropDownButton4.Name = "DropDownButton4"
        'BusinessNameLabel
        Me.BusinessNameLabel.ForeColor = System.Drawing.Color.Black
        Me.BusinessNameLabel.Location = New System.Drawing.Point(342, 1)
        Me.BusinessNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BusinessNameLabel.Name = "lblJigyouRm"
        Me.BusinessNameLabel.Size = New System.Drawing.Size(80, 19)
        Me.BusinessNameLabel.TabIndex = 4
        Me.BusinessNameLabel.Text = "ＫＫＫＫＱ"
        Me.BusinessNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblIdoSoukoRm
        Me.lblIdoSoukoRm.AutoSize = True
        Me.lblIdoSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblIdoSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblIdoSoukoRm.Location = New System.Drawing.Point(692, 4)
        Me.lblIdoSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblIdoSoukoRm.Name = "lblIdoSoukoRm"
        Me.lblIdoSoukoRm.Size = New System.Drawing.Size(77, 13)
        Me.lblIdoSoukoRm.TabIndex = 13
        Me.lblIdoSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblIdoSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblJigyou_Title
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(249, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblIdoSouko_Title
        Me.lblIdoSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIdoSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblIdoSouko_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblIdoSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblIdoSouko_Title.Name = "lblIdoSouko_Title"
        Me.lblIdoSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblIdoSouko_Title.TabIndex = 11
        Me.lblIdoSouko_Title.Text = "移動中倉庫"
        Me.lblIdoSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtTanCd
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtTanCd.Size = New System.Drawing.Size(64, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXX"
        'DropDownButton5
        Me.DropDownButton5.Name = "DropDownButton5"
        'lblTanRm
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(155, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblTanto_Title
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlHdLine_1
        Me.pnlHdLine_1.Controls.Add(Me.txtInYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblInYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtOutYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblOutYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1094, 21)
        Me.pnlHdLine_1.TabIndex = 0
        'txtInYmd
        Me.txtInYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtInYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtInYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtInYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtInYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInYmd.Location = New System.Drawing.Point(614, 1)
        Me.txtInYmd.Name = "txtInYmd"
        Me.txtInYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtInYmd.orgMaxValue = "9999/12/31"
        Me.txtInYmd.orgMinValue = "0001/01/01"
        Me.txtInYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtInYmd.Size = New System.Drawing.Size(101, 19)
        Me.txtInYmd.TabIndex = 10
        Me.txtInYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'lblInYmd_Title
        Me.lblInYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblInYmd_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblInYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblInYmd_Title.Name = "lblInYmd_Title"
        Me.lblInYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblInYmd_Title.TabIndex = 9
        Me.lblInYmd_Title.Text = "入庫日"
        Me.lblInYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtOutYmd
        Me.txtOutYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtOutYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOutYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtOutYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtOutYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtOutYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtOutYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOutYmd.Location = New System.Drawing.Point(340, 1)
        Me.txtOutYmd.Name = "txtOutYmd"
        Me.txtOutYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtOutYmd.orgMaxValue = "9999/12/31"
        Me.txtOutYmd.orgMinValue = "0001/01/01"
        Me.txtOutYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtOutYmd.Size = New System.Drawing.Size(101, 19)
        Me.txtOutYmd.TabIndex = 8
        Me.txtOutYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'lblOutYmd_Title
        Me.lblOutYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblOutYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblOutYmd_Title.Location = New System.Drawing.Point(249, 1)
        Me.lblOutYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblOutYmd_Title.Name = "lblOutYmd_Title"
        Me.lblOutYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblOutYmd_Title.TabIndex = 7
        Me.lblOutYmd_Title.Text = "出庫日"
        Me.lblOutYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtDenYmd
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(101, 19)
        Me.txtDenYmd.TabIndex = 6
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'lblDenYmd_Title
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "伝票日付"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlSetumei
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1102, 27)
        Me.pnlSetumei.TabIndex = 2
        'lblSetumei
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1102, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'grpBd
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 155)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1100, 303)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        'pnlBd_Spd
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Bikou)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.MainSpread)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1094, 244)
        Me.pnlBd_Spd.TabIndex = 0
        'cboEditor_Bikou
        Me.cboEditor_Bikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Bikou.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Bikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Bikou.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.DropDown.AllowResize = False
        Me.cboEditor_Bikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Bikou.HighlightText = True
        Me.cboEditor_Bikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Bikou.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Bikou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Bikou.ListHeaderPane.Visible = False
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(459, 132)
        Me.cboEditor_Bikou.Name = "cboEditor_Bikou"
        Me.cboEditor_Bikou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Bikou.Size = New System.Drawing.Size(306, 19)
        Me.cboEditor_Bikou.Spin.AllowSpin = False
        Me.cboEditor_Bikou.TabIndex = 101
        Me.cboEditor_Bikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.cboEditor_Bikou.Visible = False
        'txtEditorStr_Cd
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 107)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        'DropDownButton7
        Me.DropDownButton7.Name = "DropDownButton7"
        'cboEditor_Tani
        Me.cboEditor_Tani.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(715, 107)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.Spin.SpinOnKeys = False
        Me.cboEditor_Tani.Spin.Wrap = False
        Me.cboEditor_Tani.TabIndex = 7
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        'cboEditor_Hinsyu
        Me.cboEditor_Hinsyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(651, 107)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.Spin.SpinOnKeys = False
        Me.cboEditor_Hinsyu.Spin.Wrap = False
        Me.cboEditor_Hinsyu.TabIndex = 6
        Me.cboEditor_Hinsyu.Visible = False
        'cboEditor_Denku
        Me.cboEditor_Denku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(587, 107)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
        Me.cboEditor_Denku.Spin.SpinOnKeys = False
        Me.cboEditor_Denku.Spin.Wrap = False
        Me.cboEditor_Denku.TabIndex = 5
        Me.cboEditor_Denku.Visible = False
        'txtEditorYmd
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 107)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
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
        'txtEditorNum
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 107)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        'DropDownButton9
        Me.DropDownButton9.Name = "DropDownButton9"
        'txtEditorStr_Nm
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(235, 107)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        'DropDownButton8
        Me.DropDownButton8.Name = "DropDownButton8"
        'MainSpread
        Me.MainSpread.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.MainSpread.AllowUserZoom = False
        Me.MainSpread.AutoClipboard = False
        Me.MainSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.MainSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MainSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MainSpread.Location = New System.Drawing.Point(0, 0)
        Me.MainSpread.Name = "spd1"
        Me.MainSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.MainSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.MainSpread.Size = New System.Drawing.Size(1094, 244)
        Me.MainSpread.TabIndex = 99
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.MainSpread.TextTipAppearance = TipAppearance1
        Me.MainSpread.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.MainSpread.SetViewportLeftColumn(0, 0, 3)
        Me.MainSpread.SetActiveViewport(0, 0, -1)
        'spd1_Main
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 53
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Locked = True
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "XXXXQXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "X"
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ▼"
        Me.spd1_Main.Cells.Get(0, 14).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 14).Value = False
        Me.spd1_Main.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 1).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 2).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Value = "9999999999"
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = "X"
        Me.spd1_Main.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 9).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 10).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 99999999999.99R
        NumberCellType1.MinimumValue = -99999999999.99R
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 12).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = 9.9999999999E+10R
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "入数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "重単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "賞味期限"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "ケース"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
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
        Me.spd1_Main.Columns.Get(1).Width = 71.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "品名"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 140.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 150.0!
        Me.spd1_Main.Columns.Get(4).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(4).Width = 78.0!
        Me.spd1_Main.Columns.Get(5).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(5).Width = 90.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "賞味期限"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 100.0!
        Me.spd1_Main.Columns.Get(7).Label = "原"
        Me.spd1_Main.Columns.Get(7).Width = 28.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "ケース"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "数量"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 124.0!
        Me.spd1_Main.Columns.Get(10).Label = "単位"
        Me.spd1_Main.Columns.Get(10).Width = 55.0!
        Me.spd1_Main.Columns.Get(11).Label = "単価"
        Me.spd1_Main.Columns.Get(11).Width = 100.0!
        Me.spd1_Main.Columns.Get(12).Label = "金額"
        Me.spd1_Main.Columns.Get(12).Width = 100.0!
        Me.spd1_Main.Columns.Get(13).Label = "備考２"
        Me.spd1_Main.Columns.Get(13).Width = 159.0!
        Me.spd1_Main.Columns.Get(14).Label = " "
        Me.spd1_Main.Columns.Get(14).Width = 35.0!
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
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        'pnlBd_Total
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblSurSum)
        Me.pnlBd_Total.Controls.Add(Me.lblSurSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 260)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1094, 40)
        Me.pnlBd_Total.TabIndex = 1
        'lblSurSum
        Me.lblSurSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSurSum.ForeColor = System.Drawing.Color.Black
        Me.lblSurSum.Location = New System.Drawing.Point(427, 20)
        Me.lblSurSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSurSum.Name = "lblSurSum"
        Me.lblSurSum.Size = New System.Drawing.Size(115, 19)
        Me.lblSurSum.TabIndex = 11
        Me.lblSurSum.Text = "9,999,999.9999"
        Me.lblSurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'lblSurSum_Title
        Me.lblSurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSurSum_Title.Location = New System.Drawing.Point(427, 1)
        Me.lblSurSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSurSum_Title.Name = "lblSurSum_Title"
        Me.lblSurSum_Title.Size = New System.Drawing.Size(115, 19)
        Me.lblSurSum_Title.TabIndex = 10
        Me.lblSurSum_Title.Text = "合計数量"
        Me.lblSurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblMode
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(457, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'mnuSpd
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StockMenu, Me.ToolStripSeparator2, Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(161, 126)
        'StockMenu
        Me.StockMenu.Name = "mnuZaiko"
        Me.StockMenu.Size = New System.Drawing.Size(160, 22)
        Me.StockMenu.Text = "倉庫別在庫一覧"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        'mnuRowIns
        Me.mnuRowIns.Name = "mnuRowIns"
        Me.mnuRowIns.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowIns.Text = "行の挿入"
        Me.mnuRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'mnuRowUp
        Me.mnuRowUp.Name = "mnuRowUp"
        Me.mnuRowUp.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowUp.Text = "行を上に移動"
        Me.mnuRowUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'mnuRowDown
        Me.mnuRowDown.Name = "mnuRowDown"
        Me.mnuRowDown.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowDown.Text = "行を下に移動"
        Me.mnuRowDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        'mnuHint
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(160, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblDenpyoInfo
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 63
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'InventoryEntryForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1102, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 557)
        Me.Name = "FRM_D41_001"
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
        CType(Me.txtSyuSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNyuSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSyoriKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        CType(Me.txtIdoSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtInYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOutYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
