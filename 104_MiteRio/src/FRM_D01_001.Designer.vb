Partial Class FRM_D01_001
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblMitNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtMitNo As Ctl_GcColorText
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As GroupBox
    Friend WithEvents pnlHd As Panel
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents pnlHdLine_2 As Panel
    Friend WithEvents lblTanRm As Label
    Friend WithEvents lblTanto_Title As Label
    Friend WithEvents txtTokskCd As Ctl_GcColorText
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents lblJigyouRm As Label
    Friend WithEvents lblJigyou_Title As Label
    Friend WithEvents pnlHdLine_3 As Panel
    Friend WithEvents txtNounyuCd As Ctl_GcColorText
    Friend WithEvents lblNounyu_Title As Label
    Friend WithEvents pnlHdLine_4 As Panel
    Friend WithEvents txtNounyuNm1 As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents lblAdr_Title As Label
    Friend WithEvents txtNounyuNm2 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents lblTelFaxNo_Title As Label
    Friend WithEvents lblTekiyou_Title As Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim TipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D01_001))
        Me.components = New System.ComponentModel.Container()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.txtTokskNm2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskNm1 = New Ctl_GcColorText(Me.components)
        Me.cboTaxProcFl = New Ctl_GcColorCombo(Me.components)
        Me.txtTokskCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.txtMitNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblMitNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_11 = New System.Windows.Forms.Panel()
        Me.pnlHdLine_10 = New System.Windows.Forms.Panel()
        Me.txtTekiNm2 = New Ctl_GcColorText(Me.components)
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.txtTekiNm1 = New Ctl_GcColorText(Me.components)
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.txtTekiCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.pnlHdLine_9 = New System.Windows.Forms.Panel()
        Me.lblVessel = New System.Windows.Forms.Label()
        Me.lblShipVia_Title = New System.Windows.Forms.Label()
        Me.lblShipVia = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnVessel = New System.Windows.Forms.Button()
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.cboVesselNameTitle = New Ctl_GcColorCombo(Me.components)
        Me.lblRate_Tani = New System.Windows.Forms.Label()
        Me.btnShipVia = New System.Windows.Forms.Button()
        Me.cboTuka = New Ctl_GcColorCombo(Me.components)
        Me.txtRate = New Ctl_GcColorNum(Me.components)
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_8 = New System.Windows.Forms.Panel()
        Me.txtKenmei = New Ctl_GcColorText(Me.components)
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblNounyuGotantou_Sama = New System.Windows.Forms.Label()
        Me.txtAdr3 = New Ctl_GcColorText(Me.components)
        Me.txtNounyuGotantou = New Ctl_GcColorText(Me.components)
        Me.txtAdr4 = New Ctl_GcColorText(Me.components)
        Me.lblNounyuGotantou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.txtPostNo = New Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New Ctl_GcColorText(Me.components)
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.txtFaxNo = New Ctl_GcColorText(Me.components)
        Me.txtNounyuNm2 = New Ctl_GcColorText(Me.components)
        Me.txtTelNo = New Ctl_GcColorText(Me.components)
        Me.txtNounyuNm1 = New Ctl_GcColorText(Me.components)
        Me.lblTelFaxNo_Title = New System.Windows.Forms.Label()
        Me.txtNounyuCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNounyu_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.txtGotantou = New Ctl_GcColorText(Me.components)
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.txtTikuCd = New Ctl_GcCdBox(Me.components)
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.cboEditor_Bikou = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Kazei = New Ctl_GcColorCombo(Me.components)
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
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblZeiOffGokeiKin = New System.Windows.Forms.Label()
        Me.lblZeiOffGokeiKin_Title = New System.Windows.Forms.Label()
        Me.txtNebiki = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNebiki_Title = New System.Windows.Forms.Label()
        Me.txtZeiSum = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblGokeiGaika = New System.Windows.Forms.Label()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiGaika_Title = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblInpKinSum = New System.Windows.Forms.Label()
        Me.lblInpKinSum_Title = New System.Windows.Forms.Label()
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.lblArariRitu_Title = New System.Windows.Forms.Label()
        Me.lblArariGak = New System.Windows.Forms.Label()
        Me.lblArariGak_Title = New System.Windows.Forms.Label()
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
        Me.pnlSokuden = New System.Windows.Forms.Panel()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.lblMitState_Title = New System.Windows.Forms.Label()
        Me.pnlMitState = New System.Windows.Forms.Panel()
        Me.radMitState_Mit = New Ctl_ColorRadio()
        Me.radMitState_Kari = New Ctl_ColorRadio()
        Me.radMitState_Sit = New Ctl_ColorRadio()
        Me.lblJyuRelayFl = New System.Windows.Forms.Label()
        Me.lblGotantou_In_KeyPanel = New System.Windows.Forms.Label()
        Me.lblBusyoNm_In_KeyPanel = New System.Windows.Forms.Label()
        Me.lblJyuKakudo_Title = New System.Windows.Forms.Label()
        Me.txtJyuKakudo = New Ctl_GcColorText(Me.components)
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblNounyuKigen_Title = New System.Windows.Forms.Label()
        Me.txtNounyuKigenCd = New Ctl_GcColorText(Me.components)
        Me.txtNounyuKigenNm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton13 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTorihiki_Title = New System.Windows.Forms.Label()
        Me.txtTorihikiCd = New Ctl_GcColorText(Me.components)
        Me.txtTorihikiNm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton15 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNounyuBasyo_Title = New System.Windows.Forms.Label()
        Me.txtNounyuBasyoCd = New Ctl_GcColorText(Me.components)
        Me.txtNounyuBasyoNm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton14 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblYukoKigen_Title = New System.Windows.Forms.Label()
        Me.txtYukoKigenCd = New Ctl_GcColorText(Me.components)
        Me.txtYukoKigenNm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton16 = New GrapeCity.Win.Editors.DropDownButton()
        Me.chkSokuden_Mit = New Ctl_ColorCheck()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.mnuMultiRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAllRowDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnotherDenMeisaiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtJyuKakudo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuKigenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuKigenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuBasyoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuBasyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYukoKigenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYukoKigenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_11.SuspendLayout()
        Me.pnlHdLine_10.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_9.SuspendLayout()
        CType(Me.cboVesselNameTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTuka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_8.SuspendLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_6.SuspendLayout()
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_4.SuspendLayout()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        CType(Me.txtNebiki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.pnlSokuden.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 551)
        Me.pnlFoot.Size = New System.Drawing.Size(1284, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(1284, 34)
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
        Me.pnl1.Size = New System.Drawing.Size(1284, 469)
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
        Me.grpKey.Size = New System.Drawing.Size(1282, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.txtTokskNm2)
        Me.pnlKey.Controls.Add(Me.txtTokskNm1)
        Me.pnlKey.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKey.Controls.Add(Me.txtTokskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.txtMitNo)
        Me.pnlKey.Controls.Add(Me.lblMitNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1276, 45)
        Me.pnlKey.TabIndex = 0
        '
        '
        '
        'txtTokskNm2
        '
        Me.txtTokskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskNm2.HighlightText = True
        Me.txtTokskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm2.Location = New System.Drawing.Point(523, 22)
        Me.txtTokskNm2.MaxLength = 40
        Me.txtTokskNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskNm2.Name = "txtTokskNm2"
        Me.txtTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm2.TabIndex = 7
        Me.txtTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTokskNm1
        '
        Me.txtTokskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskNm1.HighlightText = True
        Me.txtTokskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm1.Location = New System.Drawing.Point(228, 22)
        Me.txtTokskNm1.MaxLength = 40
        Me.txtTokskNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskNm1.Name = "txtTokskNm1"
        Me.txtTokskNm1.Size = New System.Drawing.Size(292, 19)
        Me.txtTokskNm1.TabIndex = 6
        Me.txtTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(613, 1)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl.Spin.Wrap = False
        Me.cboTaxProcFl.TabIndex = 9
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
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTokskCd.Size = New System.Drawing.Size(136, 19)
        Me.txtTokskCd.TabIndex = 5
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 8
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 4
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMitNo
        '
        Me.txtMitNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMitNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMitNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMitNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMitNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMitNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMitNo.Format = "Aa9"
        Me.txtMitNo.HighlightText = True
        Me.txtMitNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNo.Location = New System.Drawing.Point(369, 1)
        Me.txtMitNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtMitNo.MaxLength = 9
        Me.txtMitNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMitNo.Name = "txtMitNo"
        Me.txtMitNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtMitNo.Size = New System.Drawing.Size(101, 19)
        Me.txtMitNo.TabIndex = 2
        Me.txtMitNo.Text = "999999999"
        '
        '
        '
        '
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblMitNo_Title
        '
        Me.lblMitNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMitNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMitNo_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblMitNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitNo_Title.Name = "lblMitNo_Title"
        Me.lblMitNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMitNo_Title.TabIndex = 0
        Me.lblMitNo_Title.Text = "見積No"
        Me.lblMitNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1282, 236)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_11)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_10)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_9)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_8)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1276, 217)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_11
        '
        Me.pnlHdLine_11.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_11.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_11.Name = "pnlHdLine_11"
        Me.pnlHdLine_11.Size = New System.Drawing.Size(1276, 46)
        Me.pnlHdLine_11.TabIndex = 8
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'pnlHdLine_10
        '
        Me.pnlHdLine_10.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_10.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_10.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_10.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_10.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_10.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_10.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_10.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_10.Name = "pnlHdLine_10"
        Me.pnlHdLine_10.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_10.TabIndex = 7
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(357, 1)
        Me.txtTekiNm2.MaxLength = 40
        Me.txtTekiNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(163, 19)
        Me.txtTekiNm2.TabIndex = 3
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(620, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 16
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtTekiNm1.MaxLength = 40
        Me.txtTekiNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(159, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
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
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(523, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, 21)
        Me.btnMemo.TabIndex = 6
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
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
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'pnlHdLine_9
        '
        Me.pnlHdLine_9.Controls.Add(Me.lblVessel)
        Me.pnlHdLine_9.Controls.Add(Me.lblShipVia_Title)
        Me.pnlHdLine_9.Controls.Add(Me.lblShipVia)
        Me.pnlHdLine_9.Controls.Add(Me.Label2)
        Me.pnlHdLine_9.Controls.Add(Me.btnVessel)
        Me.pnlHdLine_9.Controls.Add(Me.lblTuka_Title)
        Me.pnlHdLine_9.Controls.Add(Me.cboVesselNameTitle)
        Me.pnlHdLine_9.Controls.Add(Me.lblRate_Tani)
        Me.pnlHdLine_9.Controls.Add(Me.btnShipVia)
        Me.pnlHdLine_9.Controls.Add(Me.cboTuka)
        Me.pnlHdLine_9.Controls.Add(Me.txtRate)
        Me.pnlHdLine_9.Controls.Add(Me.lblRate_Title)
        Me.pnlHdLine_9.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_9.Location = New System.Drawing.Point(0, 126)
        Me.pnlHdLine_9.Name = "pnlHdLine_9"
        Me.pnlHdLine_9.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_9.TabIndex = 6
        Me.pnlHdLine_9.Tag = "海外"
        '
        'lblVessel
        '
        Me.lblVessel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblVessel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVessel.ForeColor = System.Drawing.Color.Black
        Me.lblVessel.Location = New System.Drawing.Point(1093, 1)
        Me.lblVessel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblVessel.Name = "lblVessel"
        Me.lblVessel.Size = New System.Drawing.Size(135, 19)
        Me.lblVessel.TabIndex = 20
        Me.lblVessel.Text = "XXXXXXXXXXXXX"
        Me.lblVessel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShipVia_Title
        '
        Me.lblShipVia_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShipVia_Title.ForeColor = System.Drawing.Color.Black
        Me.lblShipVia_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblShipVia_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShipVia_Title.Name = "lblShipVia_Title"
        Me.lblShipVia_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblShipVia_Title.TabIndex = 12
        Me.lblShipVia_Title.Text = "Ship Via"
        Me.lblShipVia_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShipVia
        '
        Me.lblShipVia.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblShipVia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShipVia.ForeColor = System.Drawing.Color.Black
        Me.lblShipVia.Location = New System.Drawing.Point(691, 1)
        Me.lblShipVia.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblShipVia.Name = "lblShipVia"
        Me.lblShipVia.Size = New System.Drawing.Size(122, 19)
        Me.lblShipVia.TabIndex = 15
        Me.lblShipVia.Text = "XXXXXXXXXXX"
        Me.lblShipVia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(813, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "船名等"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnVessel
        '
        Me.btnVessel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnVessel.ForeColor = System.Drawing.Color.White
        Me.btnVessel.Location = New System.Drawing.Point(1020, 0)
        Me.btnVessel.Name = "btnVessel"
        Me.btnVessel.Size = New System.Drawing.Size(72, 21)
        Me.btnVessel.TabIndex = 4
        Me.btnVessel.Text = "入力"
        Me.btnVessel.UseVisualStyleBackColor = False
        '
        'lblTuka_Title
        '
        Me.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTuka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTuka_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTuka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka_Title.Name = "lblTuka_Title"
        Me.lblTuka_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTuka_Title.TabIndex = 21
        Me.lblTuka_Title.Text = "通貨"
        Me.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboVesselNameTitle
        '
        Me.cboVesselNameTitle.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboVesselNameTitle.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboVesselNameTitle.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboVesselNameTitle.DisabledForeColor = System.Drawing.Color.Black
        Me.cboVesselNameTitle.DropDown.AllowResize = False
        Me.cboVesselNameTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVesselNameTitle.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboVesselNameTitle.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboVesselNameTitle.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboVesselNameTitle.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboVesselNameTitle.ListHeaderPane.Visible = False
        Me.cboVesselNameTitle.Location = New System.Drawing.Point(904, 1)
        Me.cboVesselNameTitle.Name = "cboVesselNameTitle"
        Me.cboVesselNameTitle.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboVesselNameTitle.Size = New System.Drawing.Size(115, 19)
        Me.cboVesselNameTitle.Spin.Wrap = False
        Me.cboVesselNameTitle.TabIndex = 3
        '
        'lblRate_Tani
        '
        Me.lblRate_Tani.ForeColor = System.Drawing.Color.Black
        Me.lblRate_Tani.Location = New System.Drawing.Point(465, 1)
        Me.lblRate_Tani.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRate_Tani.Name = "lblRate_Tani"
        Me.lblRate_Tani.Size = New System.Drawing.Size(20, 19)
        Me.lblRate_Tani.TabIndex = 23
        Me.lblRate_Tani.Text = "円"
        Me.lblRate_Tani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnShipVia
        '
        Me.btnShipVia.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShipVia.ForeColor = System.Drawing.Color.White
        Me.btnShipVia.Location = New System.Drawing.Point(616, 0)
        Me.btnShipVia.Name = "btnShipVia"
        Me.btnShipVia.Size = New System.Drawing.Size(72, 21)
        Me.btnShipVia.TabIndex = 2
        Me.btnShipVia.Text = "入力"
        Me.btnShipVia.UseVisualStyleBackColor = False
        '
        'cboTuka
        '
        Me.cboTuka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboTuka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTuka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTuka.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTuka.DropDown.AllowResize = False
        Me.cboTuka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTuka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTuka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTuka.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTuka.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTuka.ListHeaderPane.Visible = False
        Me.cboTuka.Location = New System.Drawing.Point(91, 1)
        Me.cboTuka.Name = "cboTuka"
        Me.cboTuka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTuka.Size = New System.Drawing.Size(66, 19)
        Me.cboTuka.Spin.Wrap = False
        Me.cboTuka.TabIndex = 0
        '
        'txtRate
        '
        Me.txtRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRate.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRate.DropDown.AllowDrop = False
        Me.txtRate.Fields.DecimalPart.MaxDigits = 4
        Me.txtRate.Fields.IntegerPart.GroupSizes = New Integer(-1) {}
        Me.txtRate.Fields.IntegerPart.MaxDigits = 4
        Me.txtRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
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
        Me.txtRate.TabIndex = 1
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
        Me.lblRate_Title.TabIndex = 22
        Me.lblRate_Title.Text = "ﾚｰﾄ"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_8
        '
        Me.pnlHdLine_8.Controls.Add(Me.txtKenmei)
        Me.pnlHdLine_8.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_8.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_8.Name = "pnlHdLine_8"
        Me.pnlHdLine_8.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_8.TabIndex = 5
        '
        '
        '
        '
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(91, 1)
        Me.txtKenmei.MaxLength = 40
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(290, 19)
        Me.txtKenmei.TabIndex = 6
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
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblNounyuGotantou_Sama)
        Me.pnlHdLine_6.Controls.Add(Me.txtAdr3)
        Me.pnlHdLine_6.Controls.Add(Me.txtNounyuGotantou)
        Me.pnlHdLine_6.Controls.Add(Me.txtAdr4)
        Me.pnlHdLine_6.Controls.Add(Me.lblNounyuGotantou_Title)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_6.TabIndex = 4
        Me.pnlHdLine_6.Tag = "海外"
        '
        'lblNounyuGotantou_Sama
        '
        Me.lblNounyuGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblNounyuGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuGotantou_Sama.Location = New System.Drawing.Point(1138, 1)
        Me.lblNounyuGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuGotantou_Sama.Name = "lblNounyuGotantou_Sama"
        Me.lblNounyuGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblNounyuGotantou_Sama.TabIndex = 9
        Me.lblNounyuGotantou_Sama.Text = "様"
        Me.lblNounyuGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAdr3
        '
        Me.txtAdr3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr3.HighlightText = True
        Me.txtAdr3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr3.Location = New System.Drawing.Point(194, 1)
        Me.txtAdr3.MaxLength = 40
        Me.txtAdr3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr3.Name = "txtAdr3"
        Me.txtAdr3.Size = New System.Drawing.Size(326, 19)
        Me.txtAdr3.TabIndex = 5
        Me.txtAdr3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNounyuGotantou
        '
        Me.txtNounyuGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuGotantou.HighlightText = True
        Me.txtNounyuGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuGotantou.Location = New System.Drawing.Point(904, 1)
        Me.txtNounyuGotantou.MaxLength = 100
        Me.txtNounyuGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuGotantou.Name = "txtNounyuGotantou"
        Me.txtNounyuGotantou.Size = New System.Drawing.Size(230, 19)
        Me.txtNounyuGotantou.TabIndex = 7
        Me.txtNounyuGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr4
        '
        Me.txtAdr4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr4.HighlightText = True
        Me.txtAdr4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr4.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr4.MaxLength = 40
        Me.txtAdr4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr4.Name = "txtAdr4"
        Me.txtAdr4.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr4.TabIndex = 6
        Me.txtAdr4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblNounyuGotantou_Title
        '
        Me.lblNounyuGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuGotantou_Title.Location = New System.Drawing.Point(813, 1)
        Me.lblNounyuGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuGotantou_Title.Name = "lblNounyuGotantou_Title"
        Me.lblNounyuGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyuGotantou_Title.TabIndex = 8
        Me.lblNounyuGotantou_Title.Text = "納ご担当"
        Me.lblNounyuGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(91, 1)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(101, 19)
        Me.txtPostNo.TabIndex = 1
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr2.TabIndex = 3
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(194, 1)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        Me.pnlHdLine_3.Controls.Add(Me.txtNounyuNm2)
        Me.pnlHdLine_3.Controls.Add(Me.txtTelNo)
        Me.pnlHdLine_3.Controls.Add(Me.txtNounyuNm1)
        Me.pnlHdLine_3.Controls.Add(Me.lblTelFaxNo_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtNounyuCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblNounyu_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'txtFaxNo
        '
        Me.txtFaxNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFaxNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFaxNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFaxNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFaxNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFaxNo.HighlightText = True
        Me.txtFaxNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxNo.Location = New System.Drawing.Point(1020, 1)
        Me.txtFaxNo.MaxLength = 15
        Me.txtFaxNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.txtFaxNo.TabIndex = 6
        Me.txtFaxNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtNounyuNm2
        '
        Me.txtNounyuNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuNm2.HighlightText = True
        Me.txtNounyuNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm2.Location = New System.Drawing.Point(523, 1)
        Me.txtNounyuNm2.MaxLength = 40
        Me.txtNounyuNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuNm2.Name = "txtNounyuNm2"
        Me.txtNounyuNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtNounyuNm2.TabIndex = 3
        Me.txtNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTelNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTelNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(904, 1)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(115, 19)
        Me.txtTelNo.TabIndex = 5
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtNounyuNm1
        '
        Me.txtNounyuNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuNm1.HighlightText = True
        Me.txtNounyuNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtNounyuNm1.MaxLength = 40
        Me.txtNounyuNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuNm1.Name = "txtNounyuNm1"
        Me.txtNounyuNm1.Size = New System.Drawing.Size(326, 19)
        Me.txtNounyuNm1.TabIndex = 2
        Me.txtNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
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
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuCd.Format = "Aa9"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(91, 1)
        Me.txtNounyuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtNounyuCd.Size = New System.Drawing.Size(101, 19)
        Me.txtNounyuCd.TabIndex = 1
        Me.txtNounyuCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblNounyu_Title
        '
        Me.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyu_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyu_Title.Name = "lblNounyu_Title"
        Me.lblNounyu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyu_Title.TabIndex = 0
        Me.lblNounyu_Title.Text = "納入先"
        Me.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(820, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 8
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.AutoSize = True
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(372, 4)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(77, 13)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(613, 1)
        Me.txtGotantou.MaxLength = 100
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(200, 19)
        Me.txtGotantou.TabIndex = 7
        Me.txtGotantou.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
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
        Me.lblGotantou_Title.TabIndex = 6
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTanCd.Size = New System.Drawing.Size(66, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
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
        '
        '
        'lblTikuNm
        '
        Me.lblTikuNm.AutoSize = True
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(695, 4)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(77, 13)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTikuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTikuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(613, 1)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.lblTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTikuCd.TabIndex = 2
        Me.txtTikuCd.Text = "XXXX"
        '
        '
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
        '
        '
        '
        '
        '
        '
        '
        '
        '
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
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
        Me.txtDenYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtDenYmd.TabIndex = 0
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
        Me.lblDenYmd_Title.Text = "受注日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 503)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1284, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1284, 27)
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
        Me.grpBd.Location = New System.Drawing.Point(0, 300)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1282, 167)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Bikou)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Kazei)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1276, 108)
        Me.pnlBd_Spd.TabIndex = 0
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
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1276, 108)
        Me.spd1.TabIndex = 99
        TipAppearance1.BackColor = System.Drawing.SystemColors.Info
        TipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        TipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.spd1.TextTipAppearance = TipAppearance1
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1.SetViewportLeftColumn(0, 0, 4)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 16
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "失注"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "受注済"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "原"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "単"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "入数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "ケース数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "見積重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "見積数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "重単"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "外貨単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "外貨金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "見積原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "見積単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "見積原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "見積金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "仕入先ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "仕入先略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "倉庫略名"
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.ShowSeparator = True
        NumberCellType2.DecimalPlaces = 4
        NumberCellType2.ShowSeparator = True
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.ShowSeparator = True
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.MaximumValue = 99999999999.99R
        NumberCellType4.MinimumValue = -99999999999.99R
        NumberCellType4.ShowSeparator = True
        NumberCellType5.DecimalPlaces = 0
        NumberCellType5.MaximumValue = 99999999999.99R
        NumberCellType5.MinimumValue = -99999999999.99R
        NumberCellType5.ShowSeparator = True
        '
        '
        '
        '
        '
        'cboEditor_Bikou
        '
        Me.cboEditor_Bikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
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
        Me.cboEditor_Bikou.Location = New System.Drawing.Point(533, 115)
        Me.cboEditor_Bikou.Name = "cboEditor_Bikou"
        Me.cboEditor_Bikou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Bikou.Size = New System.Drawing.Size(306, 19)
        Me.cboEditor_Bikou.Spin.AllowSpin = False
        Me.cboEditor_Bikou.TabIndex = 100
        Me.cboEditor_Bikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.cboEditor_Bikou.Visible = False
        '
        'cboEditor_Kazei
        '
        Me.cboEditor_Kazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboEditor_Kazei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Kazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Kazei.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.DropDown.AllowResize = False
        Me.cboEditor_Kazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Kazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Kazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Kazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.ListHeaderPane.Visible = False
        Me.cboEditor_Kazei.Location = New System.Drawing.Point(845, 90)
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
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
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
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 90)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        Me.cboEditor_Tani.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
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
        Me.cboEditor_Tani.Location = New System.Drawing.Point(789, 90)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.TabIndex = 8
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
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
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(725, 90)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.TabIndex = 7
        Me.cboEditor_Hinsyu.Visible = False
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
        Me.cboEditor_Denku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(587, 90)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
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
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 90)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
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
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 90)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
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
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(235, 90)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiOffGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.txtNebiki)
        Me.pnlBd_Total.Controls.Add(Me.lblNebiki_Title)
        Me.pnlBd_Total.Controls.Add(Me.txtZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiGaika_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 124)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1276, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblZeiOffGokeiKin
        '
        Me.lblZeiOffGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiOffGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffGokeiKin.Location = New System.Drawing.Point(397, 20)
        Me.lblZeiOffGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiOffGokeiKin.Name = "lblZeiOffGokeiKin"
        Me.lblZeiOffGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffGokeiKin.TabIndex = 18
        Me.lblZeiOffGokeiKin.Text = "999,999,999"
        Me.lblZeiOffGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZeiOffGokeiKin_Title
        '
        Me.lblZeiOffGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiOffGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiOffGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiOffGokeiKin_Title.Location = New System.Drawing.Point(397, 1)
        Me.lblZeiOffGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiOffGokeiKin_Title.Name = "lblZeiOffGokeiKin_Title"
        Me.lblZeiOffGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiOffGokeiKin_Title.TabIndex = 17
        Me.lblZeiOffGokeiKin_Title.Text = "税抜合計"
        Me.lblZeiOffGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNebiki
        '
        Me.txtNebiki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNebiki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtNebiki.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNebiki.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNebiki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNebiki.HighlightText = True
        Me.txtNebiki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNebiki.Location = New System.Drawing.Point(286, 20)
        Me.txtNebiki.Name = "txtNebiki"
        Me.txtNebiki.orgDisableArrowKeys = False
        Me.txtNebiki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtNebiki.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtNebiki.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtNebiki.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtNebiki.Size = New System.Drawing.Size(110, 19)
        Me.txtNebiki.Spin.Wrap = False
        Me.txtNebiki.TabIndex = 13
        Me.txtNebiki.Value = New Decimal(New Integer() {99999999, 0, 0, 0})
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblNebiki_Title
        '
        Me.lblNebiki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNebiki_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNebiki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNebiki_Title.Location = New System.Drawing.Point(286, 1)
        Me.lblNebiki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblNebiki_Title.Name = "lblNebiki_Title"
        Me.lblNebiki_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblNebiki_Title.TabIndex = 16
        Me.lblNebiki_Title.Text = "値引き"
        Me.lblNebiki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtZeiSum
        '
        Me.txtZeiSum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtZeiSum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZeiSum.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZeiSum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZeiSum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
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
        Me.txtZeiSum.Spin.Wrap = False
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
        Me.lblInpKinSum.Location = New System.Drawing.Point(175, 20)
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
        Me.lblInpKinSum_Title.Location = New System.Drawing.Point(175, 1)
        Me.lblInpKinSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInpKinSum_Title.Name = "lblInpKinSum_Title"
        Me.lblInpKinSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum_Title.TabIndex = 10
        Me.lblInpKinSum_Title.Text = "金額計"
        Me.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariRitu
        '
        Me.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu.Location = New System.Drawing.Point(110, 20)
        Me.lblArariRitu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariRitu.Name = "lblArariRitu"
        Me.lblArariRitu.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu.TabIndex = 9
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariRitu_Title
        '
        Me.lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu_Title.Location = New System.Drawing.Point(110, 1)
        Me.lblArariRitu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariRitu_Title.Name = "lblArariRitu_Title"
        Me.lblArariRitu_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu_Title.TabIndex = 8
        Me.lblArariRitu_Title.Text = "率"
        Me.lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariGak
        '
        Me.lblArariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak.Location = New System.Drawing.Point(0, 20)
        Me.lblArariGak.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariGak.Name = "lblArariGak"
        Me.lblArariGak.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak.TabIndex = 7
        Me.lblArariGak.Text = "999,999,999"
        Me.lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariGak_Title
        '
        Me.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblArariGak_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariGak_Title.Name = "lblArariGak_Title"
        Me.lblArariGak_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak_Title.TabIndex = 6
        Me.lblArariGak_Title.Text = "粗利"
        Me.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowIns, Me.mnuMultiRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.mnuAllRowDel, Me.mnuAnotherDenMeisaiCopy, Me.ToolStripSeparator1, Me.mnuHint})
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
        'pnlSokuden
        '
        Me.pnlSokuden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSokuden.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSokuden.Location = New System.Drawing.Point(0, 530)
        Me.pnlSokuden.Name = "pnlSokuden"
        Me.pnlSokuden.Size = New System.Drawing.Size(1284, 21)
        Me.pnlSokuden.TabIndex = 3
        '
        '
        '
        '
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 61
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlKey.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlKey.Controls.Add(Me.txtDenYmd)
        Me.pnlKey.Controls.Add(Me.lblMitState_Title)
        Me.pnlKey.Controls.Add(Me.pnlMitState)
        Me.pnlKey.Controls.Add(Me.lblJyuRelayFl)
        Me.pnlKey.Controls.Add(Me.lblGotantou_In_KeyPanel)
        Me.pnlKey.Controls.Add(Me.lblBusyoNm_In_KeyPanel)
        Me.pnlMitState.Controls.Add(Me.radMitState_Sit)
        Me.pnlMitState.Controls.Add(Me.radMitState_Kari)
        Me.pnlMitState.Controls.Add(Me.radMitState_Mit)
        Me.pnlHdLine_2.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTikuCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_8.Controls.Add(Me.lblJyuKakudo_Title)
        Me.pnlHdLine_8.Controls.Add(Me.txtJyuKakudo)
        Me.pnlHdLine_5.Controls.Add(Me.lblNounyuKigen_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtNounyuKigenCd)
        Me.pnlHdLine_5.Controls.Add(Me.txtNounyuKigenNm)
        Me.pnlHdLine_5.Controls.Add(Me.lblTorihiki_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtTorihikiCd)
        Me.pnlHdLine_5.Controls.Add(Me.txtTorihikiNm)
        Me.pnlHdLine_5.Controls.Add(Me.lblNounyuBasyo_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtNounyuBasyoCd)
        Me.pnlHdLine_5.Controls.Add(Me.txtNounyuBasyoNm)
        Me.pnlHdLine_5.Controls.Add(Me.lblYukoKigen_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtYukoKigenCd)
        Me.pnlHdLine_5.Controls.Add(Me.txtYukoKigenNm)
        Me.pnlSokuden.Controls.Add(Me.chkSokuden_Mit)
        Me.pnlBd_Spd.Controls.Add(Me.btnEditor)
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Text = "見積日"
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        '
        'lblMitState_Title
        '
        Me.lblMitState_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMitState_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMitState_Title.Location = New System.Drawing.Point(760, 1)
        Me.lblMitState_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitState_Title.Name = "lblMitState_Title"
        Me.lblMitState_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMitState_Title.TabIndex = 10
        Me.lblMitState_Title.Text = "見積状態"
        Me.lblMitState_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMitState
        '
        Me.pnlMitState.BackColor = System.Drawing.Color.Transparent
        Me.pnlMitState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMitState.Location = New System.Drawing.Point(851, 1)
        Me.pnlMitState.Name = "pnlMitState"
        Me.pnlMitState.Size = New System.Drawing.Size(240, 19)
        Me.pnlMitState.TabIndex = 11
        '
        'radMitState_Mit
        '
        Me.radMitState_Mit.AutoSize = True
        Me.radMitState_Mit.Location = New System.Drawing.Point(4, 0)
        Me.radMitState_Mit.Name = "radMitState_Mit"
        Me.radMitState_Mit.Size = New System.Drawing.Size(53, 17)
        Me.radMitState_Mit.TabIndex = 0
        Me.radMitState_Mit.Text = "見積"
        Me.radMitState_Mit.UseVisualStyleBackColor = True
        '
        'radMitState_Kari
        '
        Me.radMitState_Kari.AutoSize = True
        Me.radMitState_Kari.Location = New System.Drawing.Point(70, 0)
        Me.radMitState_Kari.Name = "radMitState_Kari"
        Me.radMitState_Kari.Size = New System.Drawing.Size(53, 17)
        Me.radMitState_Kari.TabIndex = 1
        Me.radMitState_Kari.Text = "仮見積"
        Me.radMitState_Kari.UseVisualStyleBackColor = True
        '
        'radMitState_Sit
        '
        Me.radMitState_Sit.AutoSize = True
        Me.radMitState_Sit.Location = New System.Drawing.Point(150, 0)
        Me.radMitState_Sit.Name = "radMitState_Sit"
        Me.radMitState_Sit.Size = New System.Drawing.Size(53, 17)
        Me.radMitState_Sit.TabIndex = 2
        Me.radMitState_Sit.Text = "失注"
        Me.radMitState_Sit.UseVisualStyleBackColor = True
        '
        'lblJyuRelayFl
        '
        Me.lblJyuRelayFl.AutoSize = True
        Me.lblJyuRelayFl.ForeColor = System.Drawing.Color.Black
        Me.lblJyuRelayFl.Location = New System.Drawing.Point(1100, 4)
        Me.lblJyuRelayFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuRelayFl.Name = "lblJyuRelayFl"
        Me.lblJyuRelayFl.Size = New System.Drawing.Size(77, 13)
        Me.lblJyuRelayFl.TabIndex = 4
        Me.lblJyuRelayFl.Text = "受注済"
        Me.lblJyuRelayFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_In_KeyPanel
        '
        Me.lblGotantou_In_KeyPanel.AutoSize = True
        Me.lblGotantou_In_KeyPanel.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_In_KeyPanel.Location = New System.Drawing.Point(820, 25)
        Me.lblGotantou_In_KeyPanel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_In_KeyPanel.Name = "lblGotantou_In_KeyPanel"
        Me.lblGotantou_In_KeyPanel.Size = New System.Drawing.Size(77, 13)
        Me.lblGotantou_In_KeyPanel.TabIndex = 4
        Me.lblGotantou_In_KeyPanel.Text = ""
        Me.lblGotantou_In_KeyPanel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBusyoNm_In_KeyPanel
        '
        Me.lblBusyoNm_In_KeyPanel.AutoSize = True
        Me.lblBusyoNm_In_KeyPanel.ForeColor = System.Drawing.Color.Black
        Me.lblBusyoNm_In_KeyPanel.Location = New System.Drawing.Point(1000, 25)
        Me.lblBusyoNm_In_KeyPanel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBusyoNm_In_KeyPanel.Name = "lblBusyoNm_In_KeyPanel"
        Me.lblBusyoNm_In_KeyPanel.Size = New System.Drawing.Size(77, 13)
        Me.lblBusyoNm_In_KeyPanel.TabIndex = 4
        Me.lblBusyoNm_In_KeyPanel.Text = ""
        Me.lblBusyoNm_In_KeyPanel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblJyuRelayFl.ForeColor = System.Drawing.Color.Red
        Me.lblJyuRelayFl.Visible = False
        Me.lblTiku_Title.Location = New System.Drawing.Point(860, 1)
        Me.txtTikuCd.Location = New System.Drawing.Point(951, 1)
        Me.lblTikuNm.Location = New System.Drawing.Point(1030, 4)
        '
        'lblJyuKakudo_Title
        '
        Me.lblJyuKakudo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuKakudo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuKakudo_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblJyuKakudo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuKakudo_Title.Name = "lblJyuKakudo_Title"
        Me.lblJyuKakudo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuKakudo_Title.TabIndex = 0
        Me.lblJyuKakudo_Title.Text = "受注確度"
        Me.lblJyuKakudo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJyuKakudo
        '
        Me.txtJyuKakudo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtJyuKakudo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtJyuKakudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJyuKakudo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuKakudo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuKakudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuKakudo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJyuKakudo.HighlightText = True
        Me.txtJyuKakudo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtJyuKakudo.Location = New System.Drawing.Point(613, 1)
        Me.txtJyuKakudo.MaxLength = 10
        Me.txtJyuKakudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtJyuKakudo.Name = "txtJyuKakudo"
        Me.txtJyuKakudo.Size = New System.Drawing.Size(100, 19)
        Me.txtJyuKakudo.TabIndex = 3
        Me.txtJyuKakudo.Text = ""
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_5.TabIndex = 4
        '
        'lblNounyuKigen_Title
        '
        Me.lblNounyuKigen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuKigen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuKigen_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyuKigen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuKigen_Title.Name = "lblNounyuKigen_Title"
        Me.lblNounyuKigen_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyuKigen_Title.TabIndex = 0
        Me.lblNounyuKigen_Title.Text = "納入期限"
        Me.lblNounyuKigen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuKigenCd
        '
        Me.txtNounyuKigenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuKigenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuKigenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuKigenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuKigenCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuKigenCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuKigenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuKigenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuKigenCd.Format = "Aa9"
        Me.txtNounyuKigenCd.HighlightText = True
        Me.txtNounyuKigenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuKigenCd.Location = New System.Drawing.Point(91, 1)
        Me.txtNounyuKigenCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuKigenCd.MaxLength = 3
        Me.txtNounyuKigenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuKigenCd.Name = "txtNounyuKigenCd"
        Me.txtNounyuKigenCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton13})
        Me.txtNounyuKigenCd.Size = New System.Drawing.Size(50, 19)
        Me.txtNounyuKigenCd.TabIndex = 1
        Me.txtNounyuKigenCd.Text = ""
        '
        'txtNounyuKigenNm
        '
        Me.txtNounyuKigenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuKigenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuKigenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuKigenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuKigenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuKigenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuKigenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuKigenNm.HighlightText = True
        Me.txtNounyuKigenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuKigenNm.Location = New System.Drawing.Point(142, 1)
        Me.txtNounyuKigenNm.MaxLength = 40
        Me.txtNounyuKigenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuKigenNm.Name = "txtNounyuKigenNm"
        Me.txtNounyuKigenNm.Size = New System.Drawing.Size(120, 19)
        Me.txtNounyuKigenNm.TabIndex = 2
        Me.txtNounyuKigenNm.Text = ""
        '
        'DropDownButton13
        '
        Me.DropDownButton13.Name = "DropDownButton13"
        '
        'lblTorihiki_Title
        '
        Me.lblTorihiki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTorihiki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTorihiki_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblTorihiki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTorihiki_Title.Name = "lblTorihiki_Title"
        Me.lblTorihiki_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTorihiki_Title.TabIndex = 3
        Me.lblTorihiki_Title.Text = "取引方法"
        Me.lblTorihiki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTorihikiCd
        '
        Me.txtTorihikiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTorihikiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTorihikiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTorihikiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorihikiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiCd.Format = "Aa9"
        Me.txtTorihikiCd.HighlightText = True
        Me.txtTorihikiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorihikiCd.Location = New System.Drawing.Point(369, 1)
        Me.txtTorihikiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTorihikiCd.MaxLength = 3
        Me.txtTorihikiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTorihikiCd.Name = "txtTorihikiCd"
        Me.txtTorihikiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton15})
        Me.txtTorihikiCd.Size = New System.Drawing.Size(50, 19)
        Me.txtTorihikiCd.TabIndex = 4
        Me.txtTorihikiCd.Text = ""
        '
        'txtTorihikiNm
        '
        Me.txtTorihikiNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTorihikiNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTorihikiNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorihikiNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiNm.HighlightText = True
        Me.txtTorihikiNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTorihikiNm.Location = New System.Drawing.Point(420, 1)
        Me.txtTorihikiNm.MaxLength = 40
        Me.txtTorihikiNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTorihikiNm.Name = "txtTorihikiNm"
        Me.txtTorihikiNm.Size = New System.Drawing.Size(120, 19)
        Me.txtTorihikiNm.TabIndex = 5
        Me.txtTorihikiNm.Text = ""
        '
        'DropDownButton15
        '
        Me.DropDownButton15.Name = "DropDownButton15"
        '
        'lblNounyuBasyo_Title
        '
        Me.lblNounyuBasyo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuBasyo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuBasyo_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblNounyuBasyo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuBasyo_Title.Name = "lblNounyuBasyo_Title"
        Me.lblNounyuBasyo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyuBasyo_Title.TabIndex = 6
        Me.lblNounyuBasyo_Title.Text = "納入場所"
        Me.lblNounyuBasyo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuBasyoCd
        '
        Me.txtNounyuBasyoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuBasyoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuBasyoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuBasyoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuBasyoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuBasyoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuBasyoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuBasyoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuBasyoCd.Format = "Aa9"
        Me.txtNounyuBasyoCd.HighlightText = True
        Me.txtNounyuBasyoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuBasyoCd.Location = New System.Drawing.Point(614, 1)
        Me.txtNounyuBasyoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuBasyoCd.MaxLength = 3
        Me.txtNounyuBasyoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuBasyoCd.Name = "txtNounyuBasyoCd"
        Me.txtNounyuBasyoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton14})
        Me.txtNounyuBasyoCd.Size = New System.Drawing.Size(50, 19)
        Me.txtNounyuBasyoCd.TabIndex = 7
        Me.txtNounyuBasyoCd.Text = ""
        '
        'txtNounyuBasyoNm
        '
        Me.txtNounyuBasyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuBasyoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuBasyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuBasyoNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuBasyoNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuBasyoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuBasyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuBasyoNm.HighlightText = True
        Me.txtNounyuBasyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuBasyoNm.Location = New System.Drawing.Point(665, 1)
        Me.txtNounyuBasyoNm.MaxLength = 40
        Me.txtNounyuBasyoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuBasyoNm.Name = "txtNounyuBasyoNm"
        Me.txtNounyuBasyoNm.Size = New System.Drawing.Size(120, 19)
        Me.txtNounyuBasyoNm.TabIndex = 8
        Me.txtNounyuBasyoNm.Text = ""
        '
        'DropDownButton14
        '
        Me.DropDownButton14.Name = "DropDownButton14"
        '
        'lblYukoKigen_Title
        '
        Me.lblYukoKigen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblYukoKigen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblYukoKigen_Title.Location = New System.Drawing.Point(790, 1)
        Me.lblYukoKigen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblYukoKigen_Title.Name = "lblYukoKigen_Title"
        Me.lblYukoKigen_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblYukoKigen_Title.TabIndex = 9
        Me.lblYukoKigen_Title.Text = "有効期限"
        Me.lblYukoKigen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYukoKigenCd
        '
        Me.txtYukoKigenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtYukoKigenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtYukoKigenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtYukoKigenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYukoKigenCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYukoKigenCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtYukoKigenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtYukoKigenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtYukoKigenCd.Format = "Aa9"
        Me.txtYukoKigenCd.HighlightText = True
        Me.txtYukoKigenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYukoKigenCd.Location = New System.Drawing.Point(881, 1)
        Me.txtYukoKigenCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtYukoKigenCd.MaxLength = 3
        Me.txtYukoKigenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtYukoKigenCd.Name = "txtYukoKigenCd"
        Me.txtYukoKigenCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton16})
        Me.txtYukoKigenCd.Size = New System.Drawing.Size(50, 19)
        Me.txtYukoKigenCd.TabIndex = 10
        Me.txtYukoKigenCd.Text = ""
        '
        'txtYukoKigenNm
        '
        Me.txtYukoKigenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtYukoKigenNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtYukoKigenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYukoKigenNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYukoKigenNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtYukoKigenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtYukoKigenNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtYukoKigenNm.HighlightText = True
        Me.txtYukoKigenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYukoKigenNm.Location = New System.Drawing.Point(932, 1)
        Me.txtYukoKigenNm.MaxLength = 40
        Me.txtYukoKigenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtYukoKigenNm.Name = "txtYukoKigenNm"
        Me.txtYukoKigenNm.Size = New System.Drawing.Size(120, 19)
        Me.txtYukoKigenNm.TabIndex = 11
        Me.txtYukoKigenNm.Text = ""
        '
        'DropDownButton16
        '
        Me.DropDownButton16.Name = "DropDownButton16"
        '
        'chkSokuden_Mit
        '
        Me.chkSokuden_Mit.AutoSize = True
        Me.chkSokuden_Mit.Location = New System.Drawing.Point(10, 2)
        Me.chkSokuden_Mit.Name = "chkSokuden_Mit"
        Me.chkSokuden_Mit.Size = New System.Drawing.Size(96, 17)
        Me.chkSokuden_Mit.TabIndex = 0
        Me.chkSokuden_Mit.TabStop = False
        Me.chkSokuden_Mit.Text = "見積書"
        Me.chkSokuden_Mit.UseVisualStyleBackColor = True
        '
        'btnEditor
        '
        Me.btnEditor.Location = New System.Drawing.Point(0, 0)
        Me.btnEditor.Name = "btnEditor"
        Me.btnEditor.Size = New System.Drawing.Size(75, 19)
        Me.btnEditor.TabIndex = 98
        Me.btnEditor.Visible = False
        '
        'mnuMultiRowIns
        '
        Me.mnuMultiRowIns.Name = "mnuMultiRowIns"
        Me.mnuMultiRowIns.Size = New System.Drawing.Size(148, 22)
        Me.mnuMultiRowIns.Text = "複数行の挿入"
        Me.mnuMultiRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuAllRowDel
        '
        Me.mnuAllRowDel.Name = "mnuAllRowDel"
        Me.mnuAllRowDel.Size = New System.Drawing.Size(148, 22)
        Me.mnuAllRowDel.Text = "全行削除"
        Me.mnuAllRowDel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuAnotherDenMeisaiCopy
        '
        Me.mnuAnotherDenMeisaiCopy.Name = "mnuAnotherDenMeisaiCopy"
        Me.mnuAnotherDenMeisaiCopy.Size = New System.Drawing.Size(148, 22)
        Me.mnuAnotherDenMeisaiCopy.Text = "他伝票の明細を複写"
        Me.mnuAnotherDenMeisaiCopy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_D01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1284, 593)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlSokuden)
        Me.Icon = CType(ComponentResourceManager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 558)
        Me.Name = "FRM_D01_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSokuden, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        CType(Me.txtJyuKakudo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuKigenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuKigenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuBasyoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuBasyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYukoKigenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYukoKigenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_11.ResumeLayout(False)
        Me.pnlHdLine_11.PerformLayout()
        Me.pnlHdLine_10.ResumeLayout(False)
        Me.pnlHdLine_10.PerformLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_9.ResumeLayout(False)
        CType(Me.cboVesselNameTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTuka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_8.ResumeLayout(False)
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_6.ResumeLayout(False)
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_4.ResumeLayout(False)
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Bikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        CType(Me.txtNebiki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.pnlSokuden.ResumeLayout(False)
        Me.pnlSokuden.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

End Class
