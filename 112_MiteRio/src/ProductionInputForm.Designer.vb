Partial Class ProductionInputForm
    Inherits FRM_COM01_001

    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductionInputForm))
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblJLineNo = New System.Windows.Forms.Label()
        Me.OrderNoBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton13 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.lblJLineNo_Title = New System.Windows.Forms.Label()
        Me.lblKanseihinNm = New System.Windows.Forms.Label()
        Me.txtKanseihinCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKanseihin_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblJyuJur = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblJurTani = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblJyuTankaFl = New System.Windows.Forms.Label()
        Me.lblGTankaFl_Title = New System.Windows.Forms.Label()
        Me.lblGTankaFl = New System.Windows.Forms.Label()
        Me.lblNoukiYmd = New System.Windows.Forms.Label()
        Me.lblNoukiYmd_Title = New System.Windows.Forms.Label()
        Me.lblJyuSur = New System.Windows.Forms.Label()
        Me.lblJyuSur_Title = New System.Windows.Forms.Label()
        Me.lblJyuKin = New System.Windows.Forms.Label()
        Me.lblJyuKin_Title = New System.Windows.Forms.Label()
        Me.lblJyuTanka = New System.Windows.Forms.Label()
        Me.lblJyuTanka_Title = New System.Windows.Forms.Label()
        Me.OrderNoHeaderText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton14 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblJyuNo_Title_Hd = New System.Windows.Forms.Label()
        Me.lblJLineNo_Hd = New System.Windows.Forms.Label()
        Me.lblSellByYmd_Title = New System.Windows.Forms.Label()
        Me.txtSellByYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.cboTaniNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTaniNm_Title = New System.Windows.Forms.Label()
        Me.txtTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKikaku_Title = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblJur_Title = New System.Windows.Forms.Label()
        Me.txtLotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblBikou_Title = New System.Windows.Forms.Label()
        Me.lblLotRenban = New System.Windows.Forms.Label()
        Me.lblLotRenban_Title = New System.Windows.Forms.Label()
        Me.lblLotNo_Title = New System.Windows.Forms.Label()
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblSur_Title = New System.Windows.Forms.Label()
        Me.txtSoukoRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblSouko_Title = New System.Windows.Forms.Label()
        Me.txtEndYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblEndYmd_Title = New System.Windows.Forms.Label()
        Me.txtStartYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblStartYmd_Title = New System.Windows.Forms.Label()
        Me.KinLabel = New System.Windows.Forms.Label()
        Me.lblKin_Title = New System.Windows.Forms.Label()
        Me.lblTanka_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblMemo_Title = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.BodyGroup = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Bikou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Spread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.lblLineNo = New System.Windows.Forms.Label()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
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
        CType(Me.OrderNoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKanseihinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.OrderNoHeaderText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSellByYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.BodyGroup.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 551)
        Me.pnlFoot.Size = New System.Drawing.Size(1281, 42)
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
        Me.btnF11.Text = "明細拡大"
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
        Me.pnlTitle.Size = New System.Drawing.Size(1281, 34)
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
        Me.pnl1.Size = New System.Drawing.Size(1281, 490)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(457, 3)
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
        Me.grpKey.Size = New System.Drawing.Size(1279, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblJLineNo)
        Me.pnlKey.Controls.Add(Me.OrderNoBox)
        Me.pnlKey.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlKey.Controls.Add(Me.lblJLineNo_Title)
        Me.pnlKey.Controls.Add(Me.lblKanseihinNm)
        Me.pnlKey.Controls.Add(Me.txtKanseihinCd)
        Me.pnlKey.Controls.Add(Me.lblKanseihin_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1273, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblJLineNo
        '
        Me.lblJLineNo.ForeColor = System.Drawing.Color.Black
        Me.lblJLineNo.Location = New System.Drawing.Point(480, 1)
        Me.lblJLineNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJLineNo.Name = "lblJLineNo"
        Me.lblJLineNo.Size = New System.Drawing.Size(30, 19)
        Me.lblJLineNo.TabIndex = 9
        Me.lblJLineNo.Text = "999"
        Me.lblJLineNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OrderNoBox
        '
        Me.OrderNoBox.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.OrderNoBox.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.OrderNoBox.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.OrderNoBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OrderNoBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.OrderNoBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OrderNoBox.DisabledForeColor = System.Drawing.Color.Black
        Me.OrderNoBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.OrderNoBox.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.OrderNoBox.ForeColor = System.Drawing.Color.Black
        Me.OrderNoBox.Format = "Aa9"
        Me.OrderNoBox.HighlightText = True
        Me.OrderNoBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OrderNoBox.Location = New System.Drawing.Point(339, 1)
        Me.OrderNoBox.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.OrderNoBox.MaxLength = 9
        Me.OrderNoBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.OrderNoBox.Name = "txtJyuNo"
        Me.OrderNoBox.ReadOnly = True
        Me.OrderNoBox.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton13})
        Me.OrderNoBox.Size = New System.Drawing.Size(99, 19)
        Me.OrderNoBox.TabIndex = 2
        Me.OrderNoBox.Text = "XXXXQXXXX"
        '
        'DropDownButton13
        '
        Me.DropDownButton13.Name = "DropDownButton13"
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(248, 1)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Title.TabIndex = 6
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJLineNo_Title
        '
        Me.lblJLineNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJLineNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJLineNo_Title.Location = New System.Drawing.Point(440, 1)
        Me.lblJLineNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJLineNo_Title.Name = "lblJLineNo_Title"
        Me.lblJLineNo_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblJLineNo_Title.TabIndex = 8
        Me.lblJLineNo_Title.Text = "行No"
        Me.lblJLineNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKanseihinNm
        '
        Me.lblKanseihinNm.ForeColor = System.Drawing.Color.Black
        Me.lblKanseihinNm.Location = New System.Drawing.Point(228, 22)
        Me.lblKanseihinNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanseihinNm.Name = "lblKanseihinNm"
        Me.lblKanseihinNm.Size = New System.Drawing.Size(570, 19)
        Me.lblKanseihinNm.TabIndex = 4
        Me.lblKanseihinNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKanseihinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanseihinCd
        '
        Me.txtKanseihinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKanseihinCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKanseihinCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtKanseihinCd.BackColor = System.Drawing.Color.White
        Me.txtKanseihinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKanseihinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKanseihinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKanseihinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKanseihinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKanseihinCd.ForeColor = System.Drawing.Color.Black
        Me.txtKanseihinCd.Format = "Aa9"
        Me.txtKanseihinCd.HighlightText = True
        Me.txtKanseihinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKanseihinCd.Location = New System.Drawing.Point(91, 22)
        Me.txtKanseihinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKanseihinCd.MaxLength = 14
        Me.txtKanseihinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKanseihinCd.Name = "txtKanseihinCd"
        Me.txtKanseihinCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtKanseihinCd.Size = New System.Drawing.Size(136, 19)
        Me.txtKanseihinCd.TabIndex = 3
        Me.txtKanseihinCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'lblKanseihin_Title
        '
        Me.lblKanseihin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKanseihin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKanseihin_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblKanseihin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanseihin_Title.Name = "lblKanseihin_Title"
        Me.lblKanseihin_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKanseihin_Title.TabIndex = 2
        Me.lblKanseihin_Title.Text = "完成品"
        Me.lblKanseihin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDenNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(99, 19)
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
        Me.HeaderGroup.Size = New System.Drawing.Size(1279, 169)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.TabStop = False
        Me.HeaderGroup.Text = "基本情報"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_2)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_1)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 16)
        Me.HeaderPanel.Name = "pnlHd"
        Me.HeaderPanel.Size = New System.Drawing.Size(1273, 150)
        Me.HeaderPanel.TabIndex = 0
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuJur)
        Me.pnlHdLine_2.Controls.Add(Me.Label4)
        Me.pnlHdLine_2.Controls.Add(Me.Label3)
        Me.pnlHdLine_2.Controls.Add(Me.lblJurTani)
        Me.pnlHdLine_2.Controls.Add(Me.Label5)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuTankaFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblGTankaFl_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblGTankaFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblNoukiYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblNoukiYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuSur)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuSur_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuKin)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuKin_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuTanka)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuTanka_Title)
        Me.pnlHdLine_2.Controls.Add(Me.OrderNoHeaderText)
        Me.pnlHdLine_2.Controls.Add(Me.lblJyuNo_Title_Hd)
        Me.pnlHdLine_2.Controls.Add(Me.lblJLineNo_Hd)
        Me.pnlHdLine_2.Controls.Add(Me.lblSellByYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtSellByYmd)
        Me.pnlHdLine_2.Controls.Add(Me.cboTaniNm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTaniNm_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTanka)
        Me.pnlHdLine_2.Controls.Add(Me.txtKikaku)
        Me.pnlHdLine_2.Controls.Add(Me.lblKikaku_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtBikou)
        Me.pnlHdLine_2.Controls.Add(Me.txtJur)
        Me.pnlHdLine_2.Controls.Add(Me.lblJur_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtLotNo)
        Me.pnlHdLine_2.Controls.Add(Me.lblBikou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotRenban)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotRenban_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblLotNo_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtMemo)
        Me.pnlHdLine_2.Controls.Add(Me.txtSur)
        Me.pnlHdLine_2.Controls.Add(Me.lblSur_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtSoukoRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblSouko_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtEndYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblEndYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtStartYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.KinLabel)
        Me.pnlHdLine_2.Controls.Add(Me.lblKin_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanka_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1273, 126)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblJyuJur
        '
        Me.lblJyuJur.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuJur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuJur.ForeColor = System.Drawing.Color.Black
        Me.lblJyuJur.Location = New System.Drawing.Point(487, 21)
        Me.lblJyuJur.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuJur.Name = "lblJyuJur"
        Me.lblJyuJur.Size = New System.Drawing.Size(91, 19)
        Me.lblJyuJur.TabIndex = 48
        Me.lblJyuJur.Text = "9,999,999.9999"
        Me.lblJyuJur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(487, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 19)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "受注重量"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(630, 84)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 19)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "重単"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJurTani
        '
        Me.lblJurTani.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurTani.ForeColor = System.Drawing.Color.Black
        Me.lblJurTani.Location = New System.Drawing.Point(630, 103)
        Me.lblJurTani.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurTani.Name = "lblJurTani"
        Me.lblJurTani.Size = New System.Drawing.Size(50, 19)
        Me.lblJurTani.TabIndex = 45
        Me.lblJurTani.Text = "ＫＫ"
        Me.lblJurTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(579, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 19)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "単"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuTankaFl
        '
        Me.lblJyuTankaFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuTankaFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuTankaFl.ForeColor = System.Drawing.Color.Black
        Me.lblJyuTankaFl.Location = New System.Drawing.Point(579, 21)
        Me.lblJyuTankaFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuTankaFl.Name = "lblJyuTankaFl"
        Me.lblJyuTankaFl.Size = New System.Drawing.Size(36, 19)
        Me.lblJyuTankaFl.TabIndex = 45
        Me.lblJyuTankaFl.Text = "Ｋ"
        Me.lblJyuTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGTankaFl_Title
        '
        Me.lblGTankaFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGTankaFl_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGTankaFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGTankaFl_Title.Location = New System.Drawing.Point(680, 84)
        Me.lblGTankaFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGTankaFl_Title.Name = "lblGTankaFl_Title"
        Me.lblGTankaFl_Title.Size = New System.Drawing.Size(36, 19)
        Me.lblGTankaFl_Title.TabIndex = 46
        Me.lblGTankaFl_Title.Text = "原"
        Me.lblGTankaFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGTankaFl
        '
        Me.lblGTankaFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGTankaFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGTankaFl.ForeColor = System.Drawing.Color.Black
        Me.lblGTankaFl.Location = New System.Drawing.Point(680, 103)
        Me.lblGTankaFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGTankaFl.Name = "lblGTankaFl"
        Me.lblGTankaFl.Size = New System.Drawing.Size(36, 19)
        Me.lblGTankaFl.TabIndex = 45
        Me.lblGTankaFl.Text = "Ｋ"
        Me.lblGTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoukiYmd
        '
        Me.lblNoukiYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblNoukiYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNoukiYmd.ForeColor = System.Drawing.Color.Black
        Me.lblNoukiYmd.Location = New System.Drawing.Point(248, 62)
        Me.lblNoukiYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblNoukiYmd.Name = "lblNoukiYmd"
        Me.lblNoukiYmd.Size = New System.Drawing.Size(101, 19)
        Me.lblNoukiYmd.TabIndex = 44
        Me.lblNoukiYmd.Text = "YYYY/MM/DD"
        Me.lblNoukiYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoukiYmd_Title
        '
        Me.lblNoukiYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNoukiYmd_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNoukiYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNoukiYmd_Title.Location = New System.Drawing.Point(248, 42)
        Me.lblNoukiYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNoukiYmd_Title.Name = "lblNoukiYmd_Title"
        Me.lblNoukiYmd_Title.Size = New System.Drawing.Size(101, 19)
        Me.lblNoukiYmd_Title.TabIndex = 43
        Me.lblNoukiYmd_Title.Text = "受注納期"
        Me.lblNoukiYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuSur
        '
        Me.lblJyuSur.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuSur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuSur.ForeColor = System.Drawing.Color.Black
        Me.lblJyuSur.Location = New System.Drawing.Point(395, 21)
        Me.lblJyuSur.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuSur.Name = "lblJyuSur"
        Me.lblJyuSur.Size = New System.Drawing.Size(91, 19)
        Me.lblJyuSur.TabIndex = 38
        Me.lblJyuSur.Text = "9,999,999.9999"
        Me.lblJyuSur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuSur_Title
        '
        Me.lblJyuSur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuSur_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuSur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuSur_Title.Location = New System.Drawing.Point(395, 1)
        Me.lblJyuSur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJyuSur_Title.Name = "lblJyuSur_Title"
        Me.lblJyuSur_Title.Size = New System.Drawing.Size(91, 19)
        Me.lblJyuSur_Title.TabIndex = 37
        Me.lblJyuSur_Title.Text = "受注数量"
        Me.lblJyuSur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuKin
        '
        Me.lblJyuKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuKin.ForeColor = System.Drawing.Color.Black
        Me.lblJyuKin.Location = New System.Drawing.Point(727, 21)
        Me.lblJyuKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuKin.Name = "lblJyuKin"
        Me.lblJyuKin.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuKin.TabIndex = 42
        Me.lblJyuKin.Text = "99,999,999,999"
        Me.lblJyuKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuKin_Title
        '
        Me.lblJyuKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuKin_Title.Location = New System.Drawing.Point(727, 1)
        Me.lblJyuKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJyuKin_Title.Name = "lblJyuKin_Title"
        Me.lblJyuKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuKin_Title.TabIndex = 41
        Me.lblJyuKin_Title.Text = "受注金額"
        Me.lblJyuKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuTanka
        '
        Me.lblJyuTanka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJyuTanka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuTanka.ForeColor = System.Drawing.Color.Black
        Me.lblJyuTanka.Location = New System.Drawing.Point(616, 21)
        Me.lblJyuTanka.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJyuTanka.Name = "lblJyuTanka"
        Me.lblJyuTanka.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuTanka.TabIndex = 40
        Me.lblJyuTanka.Text = "9,999,999.9999"
        Me.lblJyuTanka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuTanka_Title
        '
        Me.lblJyuTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuTanka_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuTanka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuTanka_Title.Location = New System.Drawing.Point(616, 1)
        Me.lblJyuTanka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJyuTanka_Title.Name = "lblJyuTanka_Title"
        Me.lblJyuTanka_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblJyuTanka_Title.TabIndex = 39
        Me.lblJyuTanka_Title.Text = "受注単価"
        Me.lblJyuTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderNoHeaderText
        '
        Me.OrderNoHeaderText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.OrderNoHeaderText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.OrderNoHeaderText.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.OrderNoHeaderText.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OrderNoHeaderText.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.OrderNoHeaderText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.OrderNoHeaderText.DisabledForeColor = System.Drawing.Color.Black
        Me.OrderNoHeaderText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.OrderNoHeaderText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.OrderNoHeaderText.ForeColor = System.Drawing.Color.Black
        Me.OrderNoHeaderText.Format = "Aa9"
        Me.OrderNoHeaderText.HighlightText = True
        Me.OrderNoHeaderText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OrderNoHeaderText.Location = New System.Drawing.Point(248, 21)
        Me.OrderNoHeaderText.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.OrderNoHeaderText.MaxLength = 9
        Me.OrderNoHeaderText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.OrderNoHeaderText.Name = "txtJyuNo_Hd"
        Me.OrderNoHeaderText.ReadOnly = True
        Me.OrderNoHeaderText.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton14})
        Me.OrderNoHeaderText.Size = New System.Drawing.Size(99, 19)
        Me.OrderNoHeaderText.TabIndex = 35
        Me.OrderNoHeaderText.Text = "XXXXQXXXX"
        '
        'DropDownButton14
        '
        Me.DropDownButton14.Name = "DropDownButton14"
        '
        'lblJyuNo_Title_Hd
        '
        Me.lblJyuNo_Title_Hd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title_Hd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJyuNo_Title_Hd.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title_Hd.Location = New System.Drawing.Point(248, 1)
        Me.lblJyuNo_Title_Hd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title_Hd.Name = "lblJyuNo_Title_Hd"
        Me.lblJyuNo_Title_Hd.Size = New System.Drawing.Size(147, 19)
        Me.lblJyuNo_Title_Hd.TabIndex = 34
        Me.lblJyuNo_Title_Hd.Text = "受注No-行No"
        Me.lblJyuNo_Title_Hd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJLineNo_Hd
        '
        Me.lblJLineNo_Hd.ForeColor = System.Drawing.Color.Black
        Me.lblJLineNo_Hd.Location = New System.Drawing.Point(360, 21)
        Me.lblJLineNo_Hd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJLineNo_Hd.Name = "lblJLineNo_Hd"
        Me.lblJLineNo_Hd.Size = New System.Drawing.Size(30, 19)
        Me.lblJLineNo_Hd.TabIndex = 36
        Me.lblJLineNo_Hd.Text = "999"
        Me.lblJLineNo_Hd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSellByYmd_Title
        '
        Me.lblSellByYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSellByYmd_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSellByYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSellByYmd_Title.Location = New System.Drawing.Point(297, 84)
        Me.lblSellByYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSellByYmd_Title.Name = "lblSellByYmd_Title"
        Me.lblSellByYmd_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblSellByYmd_Title.TabIndex = 30
        Me.lblSellByYmd_Title.Text = "賞味期限"
        Me.lblSellByYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSellByYmd
        '
        Me.txtSellByYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSellByYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellByYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSellByYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSellByYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSellByYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSellByYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellByYmd.Location = New System.Drawing.Point(297, 103)
        Me.txtSellByYmd.Name = "txtSellByYmd"
        Me.txtSellByYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSellByYmd.orgMaxValue = "9999/12/31"
        Me.txtSellByYmd.orgMinValue = "0001/01/01"
        Me.txtSellByYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellByYmd.Size = New System.Drawing.Size(95, 19)
        Me.txtSellByYmd.TabIndex = 17
        Me.txtSellByYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'cboTaniNm
        '
        Me.cboTaniNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaniNm.DropDown.AllowResize = False
        Me.cboTaniNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaniNm.HighlightText = True
        Me.cboTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboTaniNm.ListHeaderPane.Visible = False
        Me.cboTaniNm.Location = New System.Drawing.Point(484, 103)
        Me.cboTaniNm.Name = "cboTaniNm"
        Me.cboTaniNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaniNm.Size = New System.Drawing.Size(55, 19)
        Me.cboTaniNm.TabIndex = 19
        Me.cboTaniNm.Text = "ＫＫ"
        '
        'lblTaniNm_Title
        '
        Me.lblTaniNm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaniNm_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTaniNm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTaniNm_Title.Location = New System.Drawing.Point(484, 84)
        Me.lblTaniNm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTaniNm_Title.Name = "lblTaniNm_Title"
        Me.lblTaniNm_Title.Size = New System.Drawing.Size(55, 19)
        Me.lblTaniNm_Title.TabIndex = 28
        Me.lblTaniNm_Title.Text = "単位"
        Me.lblTaniNm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanka
        '
        Me.txtTanka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanka.DropDown.AllowDrop = False
        Me.txtTanka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanka.HighlightText = True
        Me.txtTanka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanka.Location = New System.Drawing.Point(717, 103)
        Me.txtTanka.Name = "txtTanka"
        Me.txtTanka.orgDisableArrowKeys = False
        Me.txtTanka.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTanka.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTanka.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTanka.Size = New System.Drawing.Size(120, 19)
        Me.txtTanka.Spin.AllowSpin = False
        Me.txtTanka.Spin.SpinOnKeys = False
        Me.txtTanka.Spin.SpinOnWheel = False
        Me.txtTanka.Spin.Wrap = False
        Me.txtTanka.TabIndex = 21
        Me.txtTanka.Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        '
        'txtKikaku
        '
        Me.txtKikaku.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikaku.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku.Location = New System.Drawing.Point(947, 103)
        Me.txtKikaku.MaxLength = 40
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.ShowOverflowTip = True
        Me.txtKikaku.Size = New System.Drawing.Size(150, 19)
        Me.txtKikaku.TabIndex = 26
        Me.txtKikaku.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKikaku_Title
        '
        Me.lblKikaku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikaku_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKikaku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikaku_Title.Location = New System.Drawing.Point(947, 84)
        Me.lblKikaku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKikaku_Title.Name = "lblKikaku_Title"
        Me.lblKikaku_Title.Size = New System.Drawing.Size(150, 19)
        Me.lblKikaku_Title.TabIndex = 27
        Me.lblKikaku_Title.Text = "型番・規格"
        Me.lblKikaku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBikou.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBikou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(1097, 103)
        Me.txtBikou.MaxLength = 40
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.ShowOverflowTip = True
        Me.txtBikou.Size = New System.Drawing.Size(150, 19)
        Me.txtBikou.TabIndex = 27
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtJur
        '
        Me.txtJur.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJur.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJur.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJur.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJur.HighlightText = True
        Me.txtJur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJur.Location = New System.Drawing.Point(539, 103)
        Me.txtJur.Name = "txtJur"
        Me.txtJur.orgDisableArrowKeys = False
        Me.txtJur.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtJur.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtJur.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtJur.Size = New System.Drawing.Size(91, 19)
        Me.txtJur.Spin.Wrap = False
        Me.txtJur.TabIndex = 20
        Me.txtJur.Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        '
        'lblJur_Title
        '
        Me.lblJur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJur_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJur_Title.Location = New System.Drawing.Point(539, 84)
        Me.lblJur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJur_Title.Name = "lblJur_Title"
        Me.lblJur_Title.Size = New System.Drawing.Size(91, 19)
        Me.lblJur_Title.TabIndex = 19
        Me.lblJur_Title.Text = "重量"
        Me.lblJur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLotNo
        '
        Me.txtLotNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLotNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtLotNo.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtLotNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtLotNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLotNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtLotNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtLotNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLotNo.Format = "9"
        Me.txtLotNo.HighlightText = True
        Me.txtLotNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNo.Location = New System.Drawing.Point(97, 103)
        Me.txtLotNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtLotNo.MaxLength = 12
        Me.txtLotNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtLotNo.Name = "txtLotNo"
        Me.txtLotNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtLotNo.Size = New System.Drawing.Size(110, 19)
        Me.txtLotNo.TabIndex = 14
        Me.txtLotNo.Text = "999999999999"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblBikou_Title
        '
        Me.lblBikou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBikou_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBikou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblBikou_Title.Location = New System.Drawing.Point(1097, 84)
        Me.lblBikou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblBikou_Title.Name = "lblBikou_Title"
        Me.lblBikou_Title.Size = New System.Drawing.Size(150, 19)
        Me.lblBikou_Title.TabIndex = 25
        Me.lblBikou_Title.Text = "備考"
        Me.lblBikou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLotRenban
        '
        Me.lblLotRenban.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblLotRenban.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotRenban.ForeColor = System.Drawing.Color.Black
        Me.lblLotRenban.Location = New System.Drawing.Point(207, 103)
        Me.lblLotRenban.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLotRenban.Name = "lblLotRenban"
        Me.lblLotRenban.Size = New System.Drawing.Size(90, 19)
        Me.lblLotRenban.TabIndex = 16
        Me.lblLotRenban.Text = "99999999"
        Me.lblLotRenban.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLotRenban_Title
        '
        Me.lblLotRenban_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLotRenban_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotRenban_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLotRenban_Title.Location = New System.Drawing.Point(207, 84)
        Me.lblLotRenban_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblLotRenban_Title.Name = "lblLotRenban_Title"
        Me.lblLotRenban_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblLotRenban_Title.TabIndex = 15
        Me.lblLotRenban_Title.Text = "LOT連番"
        Me.lblLotRenban_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLotNo_Title
        '
        Me.lblLotNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLotNo_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLotNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblLotNo_Title.Location = New System.Drawing.Point(97, 84)
        Me.lblLotNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblLotNo_Title.Name = "lblLotNo_Title"
        Me.lblLotNo_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblLotNo_Title.TabIndex = 13
        Me.lblLotNo_Title.Text = "LOTNo"
        Me.lblLotNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtMemo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtMemo.GridLine = New GrapeCity.Win.Editors.Line(CType(1, GrapeCity.Win.Editors.LineStyle), System.Drawing.SystemColors.ControlDark)
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(852, 1)
        Me.txtMemo.MaxLength = 500
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMemo.MaxLineCount = 4
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMemo.Size = New System.Drawing.Size(308, 58)
        Me.txtMemo.TabIndex = 4
        Me.txtMemo.Text = resources.GetString("txtMemo.Text")
        '
        'txtSur
        '
        Me.txtSur.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSur.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSur.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSur.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSur.HighlightText = True
        Me.txtSur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSur.Location = New System.Drawing.Point(392, 103)
        Me.txtSur.Name = "txtSur"
        Me.txtSur.orgDisableArrowKeys = False
        Me.txtSur.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSur.orgMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtSur.orgMinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtSur.Size = New System.Drawing.Size(91, 19)
        Me.txtSur.Spin.Wrap = False
        Me.txtSur.TabIndex = 18
        Me.txtSur.Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        '
        'lblSur_Title
        '
        Me.lblSur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSur_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSur_Title.Location = New System.Drawing.Point(392, 84)
        Me.lblSur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSur_Title.Name = "lblSur_Title"
        Me.lblSur_Title.Size = New System.Drawing.Size(91, 19)
        Me.lblSur_Title.TabIndex = 17
        Me.lblSur_Title.Text = "数量"
        Me.lblSur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSoukoRm
        '
        Me.txtSoukoRm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSoukoRm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSoukoRm.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSoukoRm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSoukoRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoRm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSoukoRm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSoukoRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoRm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.txtSoukoRm.HighlightText = True
        Me.txtSoukoRm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoRm.Location = New System.Drawing.Point(2, 103)
        Me.txtSoukoRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSoukoRm.MaxLength = 10
        Me.txtSoukoRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoRm.Name = "txtSoukoRm"
        Me.txtSoukoRm.ReadOnly = True
        Me.txtSoukoRm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtSoukoRm.Size = New System.Drawing.Size(95, 19)
        Me.txtSoukoRm.TabIndex = 12
        Me.txtSoukoRm.Text = "ＫＫＫＫＱ"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'lblSouko_Title
        '
        Me.lblSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSouko_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSouko_Title.Location = New System.Drawing.Point(2, 84)
        Me.lblSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSouko_Title.Name = "lblSouko_Title"
        Me.lblSouko_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblSouko_Title.TabIndex = 11
        Me.lblSouko_Title.Text = "倉庫"
        Me.lblSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEndYmd
        '
        Me.txtEndYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEndYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEndYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEndYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEndYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEndYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEndYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndYmd.Location = New System.Drawing.Point(91, 22)
        Me.txtEndYmd.Name = "txtEndYmd"
        Me.txtEndYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEndYmd.orgMaxValue = "9999/12/31"
        Me.txtEndYmd.orgMinValue = "0001/01/01"
        Me.txtEndYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEndYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtEndYmd.TabIndex = 3
        Me.txtEndYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblEndYmd_Title
        '
        Me.lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblEndYmd_Title.Name = "lblEndYmd_Title"
        Me.lblEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblEndYmd_Title.TabIndex = 2
        Me.lblEndYmd_Title.Text = "入庫日"
        Me.lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartYmd
        '
        Me.txtStartYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtStartYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtStartYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtStartYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtStartYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtStartYmd.Name = "txtStartYmd"
        Me.txtStartYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtStartYmd.orgMaxValue = "9999/12/31"
        Me.txtStartYmd.orgMinValue = "0001/01/01"
        Me.txtStartYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtStartYmd.TabIndex = 1
        Me.txtStartYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblStartYmd_Title.TabIndex = 0
        Me.lblStartYmd_Title.Text = "出庫日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'KinLabel
        '
        Me.KinLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.KinLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.KinLabel.ForeColor = System.Drawing.Color.Black
        Me.KinLabel.Location = New System.Drawing.Point(837, 103)
        Me.KinLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.KinLabel.Name = "lblKin"
        Me.KinLabel.Size = New System.Drawing.Size(110, 19)
        Me.KinLabel.TabIndex = 24
        Me.KinLabel.Text = "999,999,999"
        Me.KinLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKin_Title
        '
        Me.lblKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKin_Title.Location = New System.Drawing.Point(837, 84)
        Me.lblKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKin_Title.Name = "lblKin_Title"
        Me.lblKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKin_Title.TabIndex = 23
        Me.lblKin_Title.Text = "受入金額"
        Me.lblKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanka_Title
        '
        Me.lblTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanka_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanka_Title.Location = New System.Drawing.Point(717, 84)
        Me.lblTanka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblTanka_Title.Name = "lblTanka_Title"
        Me.lblTanka_Title.Size = New System.Drawing.Size(120, 19)
        Me.lblTanka_Title.TabIndex = 21
        Me.lblTanka_Title.Text = "受入単価"
        Me.lblTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_1.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_1.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblMemo_Title)
        Me.pnlHdLine_1.Controls.Add(Me.Label1)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1273, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmd.TabIndex = 1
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
        Me.lblDenYmd_Title.TabIndex = 0
        Me.lblDenYmd_Title.Text = "伝票日付"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(617, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 6
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 5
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
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(339, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 3
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(396, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 4
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(248, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 2
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemo_Title
        '
        Me.lblMemo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemo_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMemo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMemo_Title.Location = New System.Drawing.Point(852, 1)
        Me.lblMemo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo_Title.Name = "lblMemo_Title"
        Me.lblMemo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMemo_Title.TabIndex = 18
        Me.lblMemo_Title.Text = "メモ"
        Me.lblMemo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(942, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 15)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "(Ctrl＋Enter で改行)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 524)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1281, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1281, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BodyGroup
        '
        Me.BodyGroup.BackColor = System.Drawing.Color.Transparent
        Me.BodyGroup.Controls.Add(Me.pnlBd_Spd)
        Me.BodyGroup.Controls.Add(Me.pnlBd_Total)
        Me.BodyGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyGroup.Location = New System.Drawing.Point(0, 233)
        Me.BodyGroup.Name = "grpBd"
        Me.BodyGroup.Size = New System.Drawing.Size(1279, 255)
        Me.BodyGroup.TabIndex = 3
        Me.BodyGroup.TabStop = False
        Me.BodyGroup.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.txtTekiCd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Bikou)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.Spread)
        Me.pnlBd_Spd.Controls.Add(Me.lblLineNo)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1273, 196)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(70, 80)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtTekiCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTekiCd.TabIndex = 102
        Me.txtTekiCd.Text = "XXXXQXX"
        Me.txtTekiCd.Visible = False
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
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
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(447, 95)
        Me.cboEditor_Bikou.Name = "cboEditor_Bikou"
        Me.cboEditor_Bikou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Bikou.Size = New System.Drawing.Size(306, 19)
        Me.cboEditor_Bikou.Spin.AllowSpin = False
        Me.cboEditor_Bikou.TabIndex = 101
        Me.cboEditor_Bikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.cboEditor_Bikou.Visible = False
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
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Cd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(148, 70)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'cboEditor_Tani
        '
        Me.cboEditor_Tani.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(703, 70)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.Spin.SpinOnKeys = False
        Me.cboEditor_Tani.Spin.Wrap = False
        Me.cboEditor_Tani.TabIndex = 7
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(639, 70)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.Spin.SpinOnKeys = False
        Me.cboEditor_Hinsyu.Spin.Wrap = False
        Me.cboEditor_Hinsyu.TabIndex = 6
        Me.cboEditor_Hinsyu.Visible = False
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
        Me.cboEditor_Denku.Location = New System.Drawing.Point(575, 70)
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
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(459, 70)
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
        Me.txtEditorNum.Location = New System.Drawing.Point(333, 70)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Nm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(223, 70)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'Spread
        '
        Me.Spread.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.Spread.AllowUserZoom = False
        Me.Spread.AutoClipboard = False
        Me.Spread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Spread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Spread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Spread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Spread.Location = New System.Drawing.Point(0, 0)
        Me.Spread.Name = "spd1"
        Me.Spread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Spread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.Spread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.Spread.Size = New System.Drawing.Size(1273, 196)
        Me.Spread.TabIndex = 99
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.Spread.TextTipAppearance = TipAppearance1
        Me.Spread.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.Spread.SetViewportLeftColumn(0, 0, 3)
        Me.Spread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 52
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
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "XXXXQXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).Value = "XXXX ▼"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "X"
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 10).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ▼"
        Me.spd1_Main.Cells.Get(0, 14).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 14).Value = False
        Me.spd1_Main.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 2).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 4).Locked = True
        Me.spd1_Main.Cells.Get(1, 4).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Value = "9999999999"
        Me.spd1_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 6).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = "X"
        Me.spd1_Main.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 9).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 9).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 10).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 99999999999.99R
        NumberCellType1.MinimumValue = -99999999999.99R
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 12).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 14).CellType = TextCellType20
        Me.spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        CType(Me.spd1_Main.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "材料商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "構成数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "構成重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = " "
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
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "賞味期限"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "所要数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "所要重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "払出単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "払出金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        CType(Me.spd1_Main.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        CType(Me.spd1_Main.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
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
        Me.spd1_Main.Columns.Get(2).Label = "品名"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 140.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 150.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 80.0!
        Me.spd1_Main.Columns.Get(5).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(5).Width = 90.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "賞味期限"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 100.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(7).Label = "原"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Main.Columns.Get(7).Width = 30.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "所要数量"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 110.0!
        Me.spd1_Main.Columns.Get(9).Label = "単位"
        Me.spd1_Main.Columns.Get(9).Width = 55.0!
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Label = "所要重量"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 110.0!
        Me.spd1_Main.Columns.Get(11).Label = "払出単価"
        Me.spd1_Main.Columns.Get(11).Width = 110.0!
        Me.spd1_Main.Columns.Get(12).Label = "払出金額"
        Me.spd1_Main.Columns.Get(12).Width = 100.0!
        Me.spd1_Main.Columns.Get(13).Label = "備考２"
        Me.spd1_Main.Columns.Get(13).Width = 163.0!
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
        Me.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Main.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        '
        'lblLineNo
        '
        Me.lblLineNo.AutoSize = True
        Me.lblLineNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblLineNo.ForeColor = System.Drawing.Color.Black
        Me.lblLineNo.Location = New System.Drawing.Point(5, 15)
        Me.lblLineNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblLineNo.Name = "lblLineNo"
        Me.lblLineNo.Size = New System.Drawing.Size(35, 13)
        Me.lblLineNo.TabIndex = 0
        Me.lblLineNo.Text = "行No"
        Me.lblLineNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 212)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1273, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblMode
        '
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
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        Me.lblDenpyoInfo.TabIndex = 63
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProductionInputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1281, 593)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 558)
        Me.Name = "FRM_D61_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.OrderNoBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKanseihinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        CType(Me.OrderNoHeaderText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSellByYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.BodyGroup.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        Me.pnlBd_Spd.PerformLayout()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
