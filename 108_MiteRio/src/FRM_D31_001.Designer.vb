Partial Class FRM_D31_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType21 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType23 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType24 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType25 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D31_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblDenpyoSyu = New System.Windows.Forms.Label()
        Me.txtJyuNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.txtHtuNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblHtuNo_Title = New System.Windows.Forms.Label()
        Me.txtSirskNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtSirskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.chkDenchoUpload = New System.Windows.Forms.CheckBox()
        Me.lblFilePath = New System.Windows.Forms.LinkLabel()
        Me.btnFileClear = New System.Windows.Forms.Button()
        Me.btnFileSansyo = New System.Windows.Forms.Button()
        Me.lblFilePath_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.txtTekiNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblShipVia_Title = New System.Windows.Forms.Label()
        Me.lblShipVia = New System.Windows.Forms.Label()
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.lblRate_Tani = New System.Windows.Forms.Label()
        Me.cboTuka = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnShipVia = New System.Windows.Forms.Button()
        Me.txtRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblGenkakeFl_Title = New System.Windows.Forms.Label()
        Me.pnlGenkakeFl = New System.Windows.Forms.Panel()
        Me.radGenkakeFl_Mae = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Cash = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Kake = New MiteRio.Ctl_ColorRadio()
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtAdr3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.txtFaxNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtChokusoNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTelNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtChokusoNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTelFaxNo_Title = New System.Windows.Forms.Label()
        Me.txtChokusoCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblChokuso_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.chkKeijoFl = New MiteRio.Ctl_ColorCheck()
        Me.txtSimeYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.cboEditor_Nyuuka = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Bikou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Kazei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.txtZeiSum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblGokeiGaika = New System.Windows.Forms.Label()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiGaika_Title = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblInpKinSum = New System.Windows.Forms.Label()
        Me.lblInpKinSum_Title = New System.Windows.Forms.Label()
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
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHtuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_7.SuspendLayout()
        Me.pnlHdLine_6.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.cboTuka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_5.SuspendLayout()
        Me.pnlGenkakeFl.SuspendLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_4.SuspendLayout()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChokusoNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChokusoNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChokusoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_Nyuuka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 551)
        Me.pnlFoot.Size = New System.Drawing.Size(1248, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(1248, 34)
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
        Me.pnl1.Size = New System.Drawing.Size(1248, 490)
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
        Me.grpKey.Size = New System.Drawing.Size(1246, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblDenpyoSyu)
        Me.pnlKey.Controls.Add(Me.txtJyuNo)
        Me.pnlKey.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlKey.Controls.Add(Me.txtHtuNo)
        Me.pnlKey.Controls.Add(Me.lblHtuNo_Title)
        Me.pnlKey.Controls.Add(Me.txtSirskNm2)
        Me.pnlKey.Controls.Add(Me.txtSirskNm1)
        Me.pnlKey.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKey.Controls.Add(Me.txtSirskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1240, 45)
        Me.pnlKey.TabIndex = 0
        '
        'lblDenpyoSyu
        '
        Me.lblDenpyoSyu.AutoEllipsis = True
        Me.lblDenpyoSyu.AutoSize = True
        Me.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue
        Me.lblDenpyoSyu.Location = New System.Drawing.Point(836, 24)
        Me.lblDenpyoSyu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoSyu.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblDenpyoSyu.Name = "lblDenpyoSyu"
        Me.lblDenpyoSyu.Size = New System.Drawing.Size(77, 13)
        Me.lblDenpyoSyu.TabIndex = 26
        Me.lblDenpyoSyu.Text = "インポート"
        Me.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJyuNo
        '
        Me.txtJyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtJyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtJyuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNo.Format = "Aa9"
        Me.txtJyuNo.HighlightText = True
        Me.txtJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNo.Location = New System.Drawing.Point(613, 1)
        Me.txtJyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtJyuNo.MaxLength = 9
        Me.txtJyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNo.Name = "txtJyuNo"
        Me.txtJyuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtJyuNo.Size = New System.Drawing.Size(101, 19)
        Me.txtJyuNo.TabIndex = 5
        Me.txtJyuNo.Text = "XXXXQXXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Title.TabIndex = 4
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHtuNo
        '
        Me.txtHtuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHtuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHtuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHtuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHtuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHtuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHtuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHtuNo.Format = "Aa9"
        Me.txtHtuNo.HighlightText = True
        Me.txtHtuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNo.Location = New System.Drawing.Point(369, 1)
        Me.txtHtuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtHtuNo.MaxLength = 9
        Me.txtHtuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHtuNo.Name = "txtHtuNo"
        Me.txtHtuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtHtuNo.Size = New System.Drawing.Size(101, 19)
        Me.txtHtuNo.TabIndex = 3
        Me.txtHtuNo.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblHtuNo_Title
        '
        Me.lblHtuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHtuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHtuNo_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblHtuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHtuNo_Title.Name = "lblHtuNo_Title"
        Me.lblHtuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHtuNo_Title.TabIndex = 2
        Me.lblHtuNo_Title.Text = "発注No"
        Me.lblHtuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskNm2
        '
        Me.txtSirskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSirskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskNm2.HighlightText = True
        Me.txtSirskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSirskNm2.Location = New System.Drawing.Point(523, 22)
        Me.txtSirskNm2.MaxLength = 40
        Me.txtSirskNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskNm2.Name = "txtSirskNm2"
        Me.txtSirskNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtSirskNm2.TabIndex = 9
        Me.txtSirskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtSirskNm1
        '
        Me.txtSirskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSirskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskNm1.HighlightText = True
        Me.txtSirskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSirskNm1.Location = New System.Drawing.Point(228, 22)
        Me.txtSirskNm1.MaxLength = 40
        Me.txtSirskNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskNm1.Name = "txtSirskNm1"
        Me.txtSirskNm1.Size = New System.Drawing.Size(292, 19)
        Me.txtSirskNm1.TabIndex = 8
        Me.txtSirskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(904, 0)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl.Spin.Wrap = False
        Me.cboTaxProcFl.TabIndex = 11
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.BackColor = System.Drawing.Color.White
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.ForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Format = "Aa9"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtSirskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtSirskCd.Size = New System.Drawing.Size(136, 19)
        Me.txtSirskCd.TabIndex = 7
        Me.txtSirskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(813, 0)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 10
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 6
        Me.lblSirsk_Title.Text = "仕入先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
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
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(101, 19)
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
        Me.grpHd.Size = New System.Drawing.Size(1246, 231)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.Panel2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.Panel1)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1240, 212)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.chkDenchoUpload)
        Me.pnlHdLine_7.Controls.Add(Me.lblFilePath)
        Me.pnlHdLine_7.Controls.Add(Me.btnFileClear)
        Me.pnlHdLine_7.Controls.Add(Me.btnFileSansyo)
        Me.pnlHdLine_7.Controls.Add(Me.lblFilePath_Title)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1240, 41)
        Me.pnlHdLine_7.TabIndex = 102
        '
        'chkDenchoUpload
        '
        Me.chkDenchoUpload.AutoSize = True
        Me.chkDenchoUpload.Location = New System.Drawing.Point(91, C_HD_PANEL_HEIGHT)
        Me.chkDenchoUpload.Name = "chkDenchoUpload"
        Me.chkDenchoUpload.Size = New System.Drawing.Size(348, 17)
        Me.chkDenchoUpload.TabIndex = C_HD_PANEL_HEIGHT
        Me.chkDenchoUpload.Text = "電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード"
        Me.chkDenchoUpload.UseVisualStyleBackColor = True
        Me.chkDenchoUpload.Visible = False
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(248, 4)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(77, 13)
        Me.lblFilePath.TabIndex = 19
        Me.lblFilePath.TabStop = True
        Me.lblFilePath.Text = "LinkLabel1"
        '
        'btnFileClear
        '
        Me.btnFileClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFileClear.ForeColor = System.Drawing.Color.White
        Me.btnFileClear.Location = New System.Drawing.Point(167, 0)
        Me.btnFileClear.Name = "btnFileClear"
        Me.btnFileClear.Size = New System.Drawing.Size(75, C_HD_PANEL_HEIGHT)
        Me.btnFileClear.TabIndex = 7
        Me.btnFileClear.TabStop = False
        Me.btnFileClear.Text = "クリア"
        Me.btnFileClear.UseVisualStyleBackColor = False
        '
        'btnFileSansyo
        '
        Me.btnFileSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnFileSansyo.ForeColor = System.Drawing.Color.White
        Me.btnFileSansyo.Location = New System.Drawing.Point(91, 0)
        Me.btnFileSansyo.Name = "btnFileSansyo"
        Me.btnFileSansyo.Size = New System.Drawing.Size(75, C_HD_PANEL_HEIGHT)
        Me.btnFileSansyo.TabIndex = 6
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
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_6.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_6.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_6.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_6.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_6.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_6.TabIndex = 7
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(620, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 17
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(523, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, C_HD_PANEL_HEIGHT)
        Me.btnMemo.TabIndex = 6
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(357, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(163, 19)
        Me.txtTekiNm2.TabIndex = 3
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(159, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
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
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtTekiCd.Size = New System.Drawing.Size(101, 19)
        Me.txtTekiCd.TabIndex = 1
        Me.txtTekiCd.Text = "XXXXQXX"
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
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
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblShipVia_Title)
        Me.Panel2.Controls.Add(Me.lblShipVia)
        Me.Panel2.Controls.Add(Me.lblTuka_Title)
        Me.Panel2.Controls.Add(Me.lblRate_Tani)
        Me.Panel2.Controls.Add(Me.cboTuka)
        Me.Panel2.Controls.Add(Me.btnShipVia)
        Me.Panel2.Controls.Add(Me.txtRate)
        Me.Panel2.Controls.Add(Me.lblRate_Title)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 126)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.Panel2.TabIndex = 6
        Me.Panel2.Tag = "海外"
        '
        'lblShipVia_Title
        '
        Me.lblShipVia_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShipVia_Title.ForeColor = System.Drawing.Color.Black
        Me.lblShipVia_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblShipVia_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShipVia_Title.Name = "lblShipVia_Title"
        Me.lblShipVia_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblShipVia_Title.TabIndex = 32
        Me.lblShipVia_Title.Text = "Ship Via"
        Me.lblShipVia_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShipVia
        '
        Me.lblShipVia.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblShipVia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShipVia.ForeColor = System.Drawing.Color.Black
        Me.lblShipVia.Location = New System.Drawing.Point(690, 1)
        Me.lblShipVia.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShipVia.Name = "lblShipVia"
        Me.lblShipVia.Size = New System.Drawing.Size(122, 19)
        Me.lblShipVia.TabIndex = 34
        Me.lblShipVia.Text = "XXXXXXXXXXX"
        Me.lblShipVia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTuka_Title
        '
        Me.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTuka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTuka_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTuka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka_Title.Name = "lblTuka_Title"
        Me.lblTuka_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTuka_Title.TabIndex = 37
        Me.lblTuka_Title.Text = "通貨"
        Me.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRate_Tani
        '
        Me.lblRate_Tani.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Tani.Location = New System.Drawing.Point(462, 1)
        Me.lblRate_Tani.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Tani.Name = "lblRate_Tani"
        Me.lblRate_Tani.Size = New System.Drawing.Size(20, 19)
        Me.lblRate_Tani.TabIndex = 39
        Me.lblRate_Tani.Text = "円"
        Me.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTuka
        '
        Me.cboTuka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTuka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTuka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTuka.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTuka.DropDown.AllowResize = False
        Me.cboTuka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTuka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTuka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTuka.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTuka.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTuka.ListHeaderPane.Visible = False
        Me.cboTuka.Location = New System.Drawing.Point(91, 1)
        Me.cboTuka.Name = "cboTuka"
        Me.cboTuka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTuka.Size = New System.Drawing.Size(66, 19)
        Me.cboTuka.Spin.Wrap = False
        Me.cboTuka.TabIndex = 35
        '
        'btnShipVia
        '
        Me.btnShipVia.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShipVia.ForeColor = System.Drawing.Color.White
        Me.btnShipVia.Location = New System.Drawing.Point(614, 0)
        Me.btnShipVia.Name = "btnShipVia"
        Me.btnShipVia.Size = New System.Drawing.Size(72, C_HD_PANEL_HEIGHT)
        Me.btnShipVia.TabIndex = 37
        Me.btnShipVia.Text = "入力"
        Me.btnShipVia.UseVisualStyleBackColor = False
        '
        'txtRate
        '
        Me.txtRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRate.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRate.DropDown.AllowDrop = False
        Me.txtRate.Fields.DecimalPart.MaxDigits = 4
        Me.txtRate.Fields.IntegerPart.GroupSizes = New Integer(-1) {}
        Me.txtRate.Fields.IntegerPart.MaxDigits = 4
        Me.txtRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRate.HighlightText = True
        Me.txtRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRate.Location = New System.Drawing.Point(369, 1)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.orgDisableArrowKeys = False
        Me.txtRate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtRate.orgMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtRate.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRate.Size = New System.Drawing.Size(90, 19)
        Me.txtRate.Spin.AllowSpin = False
        Me.txtRate.Spin.SpinOnKeys = False
        Me.txtRate.Spin.SpinOnWheel = False
        Me.txtRate.Spin.Wrap = False
        Me.txtRate.TabIndex = 36
        Me.txtRate.Value = New Decimal(New Integer() {99999999, 0, 0, 262144})
        Me.txtRate.ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
        '
        'lblRate_Title
        '
        Me.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRate_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblRate_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRate_Title.TabIndex = 38
        Me.lblRate_Title.Text = "ﾚｰﾄ"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblGenkakeFl_Title)
        Me.pnlHdLine_5.Controls.Add(Me.pnlGenkakeFl)
        Me.pnlHdLine_5.Controls.Add(Me.txtKenmei)
        Me.pnlHdLine_5.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_5.TabIndex = 5
        '
        'lblGenkakeFl_Title
        '
        Me.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblGenkakeFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title"
        Me.lblGenkakeFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenkakeFl_Title.TabIndex = 4
        Me.lblGenkakeFl_Title.Text = "現掛区分"
        Me.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlGenkakeFl
        '
        Me.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Mae)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Cash)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Kake)
        Me.pnlGenkakeFl.Location = New System.Drawing.Point(613, 1)
        Me.pnlGenkakeFl.Name = "pnlGenkakeFl"
        Me.pnlGenkakeFl.Size = New System.Drawing.Size(170, 19)
        Me.pnlGenkakeFl.TabIndex = 5
        Me.pnlGenkakeFl.Visible = False
        '
        'radGenkakeFl_Mae
        '
        Me.radGenkakeFl_Mae.AutoSize = True
        Me.radGenkakeFl_Mae.Location = New System.Drawing.Point(110, 0)
        Me.radGenkakeFl_Mae.Name = "radGenkakeFl_Mae"
        Me.radGenkakeFl_Mae.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Mae.TabIndex = 2
        Me.radGenkakeFl_Mae.Text = "前払"
        Me.radGenkakeFl_Mae.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Cash
        '
        Me.radGenkakeFl_Cash.AutoSize = True
        Me.radGenkakeFl_Cash.Location = New System.Drawing.Point(50, 0)
        Me.radGenkakeFl_Cash.Name = "radGenkakeFl_Cash"
        Me.radGenkakeFl_Cash.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Cash.TabIndex = 1
        Me.radGenkakeFl_Cash.Text = "現金"
        Me.radGenkakeFl_Cash.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Kake
        '
        Me.radGenkakeFl_Kake.AutoSize = True
        Me.radGenkakeFl_Kake.Checked = True
        Me.radGenkakeFl_Kake.Location = New System.Drawing.Point(4, 0)
        Me.radGenkakeFl_Kake.Name = "radGenkakeFl_Kake"
        Me.radGenkakeFl_Kake.Size = New System.Drawing.Size(39, 17)
        Me.radGenkakeFl_Kake.TabIndex = 0
        Me.radGenkakeFl_Kake.TabStop = True
        Me.radGenkakeFl_Kake.Text = "掛"
        Me.radGenkakeFl_Kake.UseVisualStyleBackColor = True
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(91, 1)
        Me.txtKenmei.MaxLength = 40
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(290, 19)
        Me.txtKenmei.TabIndex = 4
        Me.txtKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 3
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtAdr3)
        Me.Panel1.Controls.Add(Me.txtAdr4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Tag = "海外"
        '
        'txtAdr3
        '
        Me.txtAdr3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr3.HighlightText = True
        Me.txtAdr3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr3.Location = New System.Drawing.Point(194, 1)
        Me.txtAdr3.MaxLength = 40
        Me.txtAdr3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr3.Name = "txtAdr3"
        Me.txtAdr3.Size = New System.Drawing.Size(326, 19)
        Me.txtAdr3.TabIndex = 9
        Me.txtAdr3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr4
        '
        Me.txtAdr4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr4.HighlightText = True
        Me.txtAdr4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr4.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr4.MaxLength = 40
        Me.txtAdr4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr4.Name = "txtAdr4"
        Me.txtAdr4.Size = New System.Drawing.Size(287, 19)
        Me.txtAdr4.TabIndex = 10
        Me.txtAdr4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.txtPostNo)
        Me.pnlHdLine_4.Controls.Add(Me.txtAdr2)
        Me.pnlHdLine_4.Controls.Add(Me.txtAdr1)
        Me.pnlHdLine_4.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(91, 1)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(101, 19)
        Me.txtPostNo.TabIndex = 1
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(287, 19)
        Me.txtAdr2.TabIndex = 3
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(194, 1)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(326, 19)
        Me.txtAdr1.TabIndex = 2
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.txtFaxNo)
        Me.pnlHdLine_3.Controls.Add(Me.txtChokusoNm2)
        Me.pnlHdLine_3.Controls.Add(Me.txtTelNo)
        Me.pnlHdLine_3.Controls.Add(Me.txtChokusoNm1)
        Me.pnlHdLine_3.Controls.Add(Me.lblTelFaxNo_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtChokusoCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblChokuso_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'txtFaxNo
        '
        Me.txtFaxNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFaxNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtFaxNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFaxNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFaxNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFaxNo.HighlightText = True
        Me.txtFaxNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxNo.Location = New System.Drawing.Point(1021, 1)
        Me.txtFaxNo.MaxLength = 15
        Me.txtFaxNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.txtFaxNo.TabIndex = 6
        Me.txtFaxNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtChokusoNm2
        '
        Me.txtChokusoNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChokusoNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtChokusoNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChokusoNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtChokusoNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtChokusoNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtChokusoNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChokusoNm2.HighlightText = True
        Me.txtChokusoNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtChokusoNm2.Location = New System.Drawing.Point(523, 1)
        Me.txtChokusoNm2.MaxLength = 40
        Me.txtChokusoNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtChokusoNm2.Name = "txtChokusoNm2"
        Me.txtChokusoNm2.Size = New System.Drawing.Size(287, 19)
        Me.txtChokusoNm2.TabIndex = 3
        Me.txtChokusoNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTelNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTelNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(904, 1)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(115, 19)
        Me.txtTelNo.TabIndex = 5
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtChokusoNm1
        '
        Me.txtChokusoNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChokusoNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtChokusoNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChokusoNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtChokusoNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtChokusoNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtChokusoNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChokusoNm1.HighlightText = True
        Me.txtChokusoNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtChokusoNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtChokusoNm1.MaxLength = 40
        Me.txtChokusoNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtChokusoNm1.Name = "txtChokusoNm1"
        Me.txtChokusoNm1.Size = New System.Drawing.Size(326, 19)
        Me.txtChokusoNm1.TabIndex = 2
        Me.txtChokusoNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTelFaxNo_Title
        '
        Me.lblTelFaxNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelFaxNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelFaxNo_Title.Location = New System.Drawing.Point(813, 1)
        Me.lblTelFaxNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelFaxNo_Title.Name = "lblTelFaxNo_Title"
        Me.lblTelFaxNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelFaxNo_Title.TabIndex = 4
        Me.lblTelFaxNo_Title.Text = "TEL FAX"
        Me.lblTelFaxNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtChokusoCd
        '
        Me.txtChokusoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChokusoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtChokusoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtChokusoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChokusoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtChokusoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtChokusoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtChokusoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChokusoCd.Format = "Aa9"
        Me.txtChokusoCd.HighlightText = True
        Me.txtChokusoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChokusoCd.Location = New System.Drawing.Point(91, 1)
        Me.txtChokusoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtChokusoCd.MaxLength = 14
        Me.txtChokusoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtChokusoCd.Name = "txtChokusoCd"
        Me.txtChokusoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtChokusoCd.Size = New System.Drawing.Size(101, 19)
        Me.txtChokusoCd.TabIndex = 1
        Me.txtChokusoCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblChokuso_Title
        '
        Me.lblChokuso_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChokuso_Title.ForeColor = System.Drawing.Color.Black
        Me.lblChokuso_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblChokuso_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokuso_Title.Name = "lblChokuso_Title"
        Me.lblChokuso_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblChokuso_Title.TabIndex = 0
        Me.lblChokuso_Title.Text = "直送先"
        Me.lblChokuso_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_2.Controls.Add(Me.txtGotantou)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(819, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 7
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.AutoSize = True
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(368, 4)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(77, 13)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(613, 1)
        Me.txtGotantou.MaxLength = 100
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(199, 19)
        Me.txtGotantou.TabIndex = 6
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 5
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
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
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtTanCd.Size = New System.Drawing.Size(66, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(160, 4)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(77, 13)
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
        Me.pnlHdLine_1.Controls.Add(Me.chkKeijoFl)
        Me.pnlHdLine_1.Controls.Add(Me.txtSimeYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_1.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtTikuCd)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1240, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'chkKeijoFl
        '
        Me.chkKeijoFl.Location = New System.Drawing.Point(222, 3)
        Me.chkKeijoFl.Name = "chkKeijoFl"
        Me.chkKeijoFl.Size = New System.Drawing.Size(55, 17)
        Me.chkKeijoFl.TabIndex = 4
        Me.chkKeijoFl.Text = "計上"
        Me.chkKeijoFl.UseVisualStyleBackColor = True
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(369, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtSimeYmd.TabIndex = 5
        Me.txtSimeYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 4
        Me.lblSimeYmd_Title.Text = "支払締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtDenYmd.TabIndex = 3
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
        Me.lblDenYmd_Title.TabIndex = 2
        Me.lblDenYmd_Title.Text = "仕入日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTikuNm
        '
        Me.lblTikuNm.AutoSize = True
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(698, 4)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 13)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTikuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTikuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(613, 1)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.lblTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTikuCd.TabIndex = 6
        Me.txtTikuCd.Text = "XXXX"
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 524)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1248, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1248, 27)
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
        Me.grpBd.Location = New System.Drawing.Point(0, 295)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1246, 193)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Nyuuka)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Bikou)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Kazei)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1240, 134)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'cboEditor_Nyuuka
        '
        Me.cboEditor_Nyuuka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Nyuuka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Nyuuka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Nyuuka.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Nyuuka.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Nyuuka.DropDown.AllowResize = False
        Me.cboEditor_Nyuuka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Nyuuka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Nyuuka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Nyuuka.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Nyuuka.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Nyuuka.ListHeaderPane.Visible = False
        Me.cboEditor_Nyuuka.Location = New System.Drawing.Point(203, 115)
        Me.cboEditor_Nyuuka.Name = "cboEditor_Nyuuka"
        Me.cboEditor_Nyuuka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Nyuuka.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Nyuuka.Spin.AllowSpin = False
        Me.cboEditor_Nyuuka.Spin.SpinOnKeys = False
        Me.cboEditor_Nyuuka.Spin.Wrap = False
        Me.cboEditor_Nyuuka.TabIndex = 102
        Me.cboEditor_Nyuuka.Visible = False
        '
        'cboEditor_Bikou
        '
        Me.cboEditor_Bikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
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
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(471, 100)
        Me.cboEditor_Bikou.Name = "cboEditor_Bikou"
        Me.cboEditor_Bikou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Bikou.Size = New System.Drawing.Size(306, 19)
        Me.cboEditor_Bikou.Spin.AllowSpin = False
        Me.cboEditor_Bikou.TabIndex = 101
        Me.cboEditor_Bikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.cboEditor_Bikou.Visible = False
        '
        'cboEditor_Kazei
        '
        Me.cboEditor_Kazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Kazei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Kazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Kazei.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.DropDown.AllowResize = False
        Me.cboEditor_Kazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Kazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Kazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Kazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.ListHeaderPane.Visible = False
        Me.cboEditor_Kazei.Location = New System.Drawing.Point(845, 75)
        Me.cboEditor_Kazei.Name = "cboEditor_Kazei"
        Me.cboEditor_Kazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Kazei.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Kazei.Spin.AllowSpin = False
        Me.cboEditor_Kazei.Spin.SpinOnKeys = False
        Me.cboEditor_Kazei.Spin.Wrap = False
        Me.cboEditor_Kazei.TabIndex = 9
        Me.cboEditor_Kazei.Visible = False
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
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
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 75)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'cboEditor_Tani
        '
        Me.cboEditor_Tani.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(789, 75)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.Spin.SpinOnKeys = False
        Me.cboEditor_Tani.Spin.Wrap = False
        Me.cboEditor_Tani.TabIndex = 8
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(725, 75)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.Spin.SpinOnKeys = False
        Me.cboEditor_Hinsyu.Spin.Wrap = False
        Me.cboEditor_Hinsyu.TabIndex = 7
        Me.cboEditor_Hinsyu.Visible = False
        '
        'cboEditor_Denku
        '
        Me.cboEditor_Denku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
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
        Me.cboEditor_Denku.Location = New System.Drawing.Point(587, 75)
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
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 75)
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
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 75)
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
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(235, 75)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1240, 134)
        Me.spd1.TabIndex = 99
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.spd1.TextTipAppearance = TipAppearance1
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1.SetViewportLeftColumn(0, 0, 4)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 56
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 2).Locked = True
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).Value = "X"
        Me.spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 10).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 11).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 11).Value = "ＫＫ"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 12).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).Value = "9,999,999.9999 ▼"
        Me.spd1_Main.Cells.Get(0, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 14).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 15).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 15).Value = "あいうえおかきくけこ"
        Me.spd1_Main.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 16).Value = "XXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 17).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 17).Value = False
        Me.spd1_Main.Cells.Get(0, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 18).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 18).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 18).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 1).Tag = ""
        Me.spd1_Main.Cells.Get(1, 1).Value = "999"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).Locked = True
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 5).Locked = True
        Me.spd1_Main.Cells.Get(1, 5).Tag = ""
        Me.spd1_Main.Cells.Get(1, 5).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 6).Value = "9999999999"
        Me.spd1_Main.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = "YYYY/MM/DD ▼"
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 8).Value = "X"
        Me.spd1_Main.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 9).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType20
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 10).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType21
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 11).Value = "ＫＫ ▼"
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 12).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType22
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 13).Value = "9,999,999.9999 ▼"
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 14).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 14).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 15).CellType = TextCellType23
        Me.spd1_Main.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 15).Value = "あいうえおかきくけこ"
        Me.spd1_Main.Cells.Get(1, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 16).CellType = TextCellType24
        Me.spd1_Main.Cells.Get(1, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 16).Tag = ""
        Me.spd1_Main.Cells.Get(1, 16).Value = "999"
        Me.spd1_Main.Cells.Get(1, 17).CellType = TextCellType25
        Me.spd1_Main.Cells.Get(1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 17).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 18).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        NumberCellType6.DecimalPlaces = 0
        NumberCellType6.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 18).CellType = NumberCellType6
        Me.spd1_Main.Cells.Get(1, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 18).Value = 999999999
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "発注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "入数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "仕入重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "重単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "外貨単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "配賦後単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 16).Value = "受注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).Value = "配賦後金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 19).Value = "発注ﾃﾞｰﾀ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 20).Value = "発注SEQ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, C_HD_PANEL_HEIGHT).Value = "受注SEQ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 22).Value = "倉庫事業"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 23).Value = "税率"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 24).Value = "明細税"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 25).Value = "種別分類"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 26).Value = "商諸経費"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 27).Value = "商重量必須"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 28).Value = "商入数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 29).Value = "LotUriCnt"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 30).Value = "LotPrdCnt"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 31).Value = "入荷区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 32).Value = "入荷数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 33).Value = "入荷金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 34).Value = "発注重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "発注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "賞味期限"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "ケース"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "仕入数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "外貨金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "仕入単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "仕入金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 16).Value = "受注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).Value = "配賦金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 19).Value = "発注カウンタ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 20).Value = "受注ﾃﾞｰﾀ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, C_HD_PANEL_HEIGHT).Value = "伝区CD"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 22).Value = "課税CD"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 23).Value = "税抜金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 24).Value = "種別CD"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 25).Value = "商事業CD"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 26).Value = "商ロット区分ｎ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 27).Value = "商単位重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 28).Value = "在管要否"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 29).Value = "LotNsyCnt"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 30).Value = "LotInYmd"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 31).Value = "入荷件数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 32).Value = "入荷重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 33).Value = "発注数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 34).Value = "発注金額"
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 30.0!
        Me.spd1_Main.Columns.Get(1).Label = "発注行No"
        Me.spd1_Main.Columns.Get(1).Width = 80.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = " "
        Me.spd1_Main.Columns.Get(2).Locked = False
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 70.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "品名"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 140.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 150.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 85.0!
        Me.spd1_Main.Columns.Get(6).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(6).Width = 90.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Label = "賞味期限"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 100.0!
        Me.spd1_Main.Columns.Get(8).Label = "原"
        Me.spd1_Main.Columns.Get(8).Width = 28.0!
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "ケース"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Label = "仕入数量"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 100.0!
        Me.spd1_Main.Columns.Get(11).Label = "単位"
        Me.spd1_Main.Columns.Get(11).Width = 55.0!
        Me.spd1_Main.Columns.Get(12).Label = "外貨金額"
        Me.spd1_Main.Columns.Get(12).Width = 100.0!
        Me.spd1_Main.Columns.Get(13).Label = "仕入単価"
        Me.spd1_Main.Columns.Get(13).Width = 110.0!
        Me.spd1_Main.Columns.Get(14).Label = "仕入金額"
        Me.spd1_Main.Columns.Get(14).Width = 95.0!
        Me.spd1_Main.Columns.Get(15).Label = "備考２"
        Me.spd1_Main.Columns.Get(15).Width = 148.0!
        Me.spd1_Main.Columns.Get(16).Label = "受注行No"
        Me.spd1_Main.Columns.Get(16).Width = 80.0!
        Me.spd1_Main.Columns.Get(18).Label = "配賦金額"
        Me.spd1_Main.Columns.Get(18).Width = 95.0!
        Me.spd1_Main.Columns.Get(19).Label = "発注カウンタ"
        Me.spd1_Main.Columns.Get(19).Width = 78.0!
        Me.spd1_Main.Columns.Get(20).Label = "受注ﾃﾞｰﾀ"
        Me.spd1_Main.Columns.Get(20).Width = 78.0!
        Me.spd1_Main.Columns.Get(C_HD_PANEL_HEIGHT).Label = "伝区CD"
        Me.spd1_Main.Columns.Get(C_HD_PANEL_HEIGHT).Width = 78.0!
        Me.spd1_Main.Columns.Get(22).Label = "課税CD"
        Me.spd1_Main.Columns.Get(22).Width = 78.0!
        Me.spd1_Main.Columns.Get(23).Label = "税抜金額"
        Me.spd1_Main.Columns.Get(23).Width = 78.0!
        Me.spd1_Main.Columns.Get(24).Label = "種別CD"
        Me.spd1_Main.Columns.Get(24).Width = 78.0!
        Me.spd1_Main.Columns.Get(25).Label = "商事業CD"
        Me.spd1_Main.Columns.Get(25).Width = 78.0!
        Me.spd1_Main.Columns.Get(26).Label = "商ロット区分ｎ"
        Me.spd1_Main.Columns.Get(26).Width = 78.0!
        Me.spd1_Main.Columns.Get(27).Label = "商単位重量"
        Me.spd1_Main.Columns.Get(27).Width = 78.0!
        Me.spd1_Main.Columns.Get(28).Label = "在管要否"
        Me.spd1_Main.Columns.Get(28).Width = 78.0!
        Me.spd1_Main.Columns.Get(29).Label = "LotNsyCnt"
        Me.spd1_Main.Columns.Get(29).Width = 78.0!
        Me.spd1_Main.Columns.Get(30).Label = "LotInYmd"
        Me.spd1_Main.Columns.Get(30).Width = 78.0!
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
        Me.spd1_Main.FrozenColumnCount = 4
        Me.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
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
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.txtZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 150)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1240, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'txtZeiSum
        '
        Me.txtZeiSum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZeiSum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZeiSum.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZeiSum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZeiSum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZeiSum.HighlightText = True
        Me.txtZeiSum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZeiSum.Location = New System.Drawing.Point(508, 20)
        Me.txtZeiSum.Name = "txtZeiSum"
        Me.txtZeiSum.orgDisableArrowKeys = False
        Me.txtZeiSum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtZeiSum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZeiSum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZeiSum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtZeiSum.Size = New System.Drawing.Size(110, 19)
        Me.txtZeiSum.TabIndex = 14
        Me.txtZeiSum.Value = New Decimal(New Integer() {99999999, 0, 0, 0})
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'lblGokeiGaika
        '
        Me.lblGokeiGaika.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiGaika.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiGaika.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiGaika.Location = New System.Drawing.Point(775, 20)
        Me.lblGokeiGaika.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiGaika.Name = "lblGokeiGaika"
        Me.lblGokeiGaika.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiGaika.TabIndex = 15
        Me.lblGokeiGaika.Text = "999,999,999"
        Me.lblGokeiGaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(619, 20)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 15
        Me.lblGokeiKin.Text = "999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiGaika_Title
        '
        Me.lblGokeiGaika_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiGaika_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiGaika_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiGaika_Title.Location = New System.Drawing.Point(775, 1)
        Me.lblGokeiGaika_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiGaika_Title.Name = "lblGokeiGaika_Title"
        Me.lblGokeiGaika_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiGaika_Title.TabIndex = 14
        Me.lblGokeiGaika_Title.Text = "外貨合計額"
        Me.lblGokeiGaika_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(619, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(508, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpKinSum
        '
        Me.lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum.Location = New System.Drawing.Point(397, 20)
        Me.lblInpKinSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpKinSum.Name = "lblInpKinSum"
        Me.lblInpKinSum.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum.TabIndex = 11
        Me.lblInpKinSum.Text = "999,999,999"
        Me.lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInpKinSum_Title
        '
        Me.lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum_Title.Location = New System.Drawing.Point(397, 1)
        Me.lblInpKinSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInpKinSum_Title.Name = "lblInpKinSum_Title"
        Me.lblInpKinSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum_Title.TabIndex = 10
        Me.lblInpKinSum_Title.Text = "金額計"
        Me.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'FRM_D31_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1248, 593)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 558)
        Me.Name = "FRM_D31_001"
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
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_7.PerformLayout()
        Me.pnlHdLine_6.ResumeLayout(False)
        Me.pnlHdLine_6.PerformLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.cboTuka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_5.ResumeLayout(False)
        Me.pnlGenkakeFl.ResumeLayout(False)
        Me.pnlGenkakeFl.PerformLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_4.ResumeLayout(False)
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChokusoNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChokusoNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChokusoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlHdLine_1.PerformLayout()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_Nyuuka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
