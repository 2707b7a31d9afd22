Partial Class FRM_D33_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TextCellType157 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType158 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType159 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType160 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim TextCellType161 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType162 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType163 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType164 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType165 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType166 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D33_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.pnlHaifusaki = New System.Windows.Forms.Panel()
        Me.radHaifu_Uri = New MiteRio.Ctl_ColorRadio()
        Me.radHaifu_Sir = New MiteRio.Ctl_ColorRadio()
        Me.lblZeiKbn = New System.Windows.Forms.Label()
        Me.txtSirskNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblKeihiHIn_Title = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlKbn_8 = New System.Windows.Forms.Panel()
        Me.radSonota_8 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_8 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_8 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_7 = New System.Windows.Forms.Panel()
        Me.radSonota_7 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_7 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_7 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_6 = New System.Windows.Forms.Panel()
        Me.radSonota_6 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_6 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_6 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_5 = New System.Windows.Forms.Panel()
        Me.radSonota_5 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_5 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_5 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_4 = New System.Windows.Forms.Panel()
        Me.radSonota_4 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_4 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_4 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_3 = New System.Windows.Forms.Panel()
        Me.radSonota_3 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_3 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_3 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_2 = New System.Windows.Forms.Panel()
        Me.radSonota_2 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_2 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_2 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKbn_1 = New System.Windows.Forms.Panel()
        Me.radSonota_1 = New MiteRio.Ctl_ColorRadio()
        Me.radSyokeihi_1 = New MiteRio.Ctl_ColorRadio()
        Me.radKanzei_1 = New MiteRio.Ctl_ColorRadio()
        Me.txtHinCd_8 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd_7 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikaku_8 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikaku_7 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikaku_6 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikaku_5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinNm1_8 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKikaku_4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinNm1_7 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinNm1_6 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKikaku_3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinNm1_5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd_1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKin_8 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinNm1_4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_7 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKikaku_2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_6 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinNm1_3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_5 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboKazei3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKin_4 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinNm1_2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_3 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKikaku_1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_2 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinNm1_1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKin_1 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtZei3 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboKazei2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKazei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtZei2 = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblZei_Title = New System.Windows.Forms.Label()
        Me.txtZei = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSaihaifu = New System.Windows.Forms.Button()
        Me.lblKeihiKanzei = New System.Windows.Forms.Label()
        Me.lblKeihiSyokeihi = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblKeihiSonota = New System.Windows.Forms.Label()
        Me.lblKeihiGokei_Title = New System.Windows.Forms.Label()
        Me.lblKeihiGokei = New System.Windows.Forms.Label()
        Me.lblKeihi_Title = New System.Windows.Forms.Label()
        Me.lblKanzei_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.txtTekiNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.pnlGenkakeFl = New System.Windows.Forms.Panel()
        Me.radGenkakeFl_Mae = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Cash = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Kake = New MiteRio.Ctl_ColorRadio()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Title = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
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
        Me.lblHaifuDenNo_Title = New System.Windows.Forms.Label()
        Me.txtSirDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblHaifuGokei_Sonota = New System.Windows.Forms.Label()
        Me.lblHaifuGokei_Keihi = New System.Windows.Forms.Label()
        Me.lblHaifuGap_Sonota = New System.Windows.Forms.Label()
        Me.lblHaifuGokei_Kanzei = New System.Windows.Forms.Label()
        Me.lblHaifuGap_Keihi = New System.Windows.Forms.Label()
        Me.lblHaifuGap_Title = New System.Windows.Forms.Label()
        Me.lblHaifuGap_Kanzei = New System.Windows.Forms.Label()
        Me.lblHaifuGokei_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.bgwKick_WithWait = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        Me.pnlHaifusaki.SuspendLayout()
        CType(Me.txtSirskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_4.SuspendLayout()
        Me.pnlKbn_8.SuspendLayout()
        Me.pnlKbn_7.SuspendLayout()
        Me.pnlKbn_6.SuspendLayout()
        Me.pnlKbn_5.SuspendLayout()
        Me.pnlKbn_4.SuspendLayout()
        Me.pnlKbn_3.SuspendLayout()
        Me.pnlKbn_2.SuspendLayout()
        Me.pnlKbn_1.SuspendLayout()
        CType(Me.txtHinCd_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazei3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZei3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazei2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZei2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlGenkakeFl.SuspendLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 609)
        Me.pnlFoot.Size = New System.Drawing.Size(1228, 42)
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
        Me.btnF10.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1228, 34)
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
        Me.pnl1.Size = New System.Drawing.Size(1228, 548)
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
        Me.grpKey.Size = New System.Drawing.Size(1226, 60)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.pnlHaifusaki)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn)
        Me.pnlKey.Controls.Add(Me.txtSirskNm2)
        Me.pnlKey.Controls.Add(Me.txtSirskNm1)
        Me.pnlKey.Controls.Add(Me.txtSirskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.Label19)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1220, 41)
        Me.pnlKey.TabIndex = 0
        '
        'pnlHaifusaki
        '
        Me.pnlHaifusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHaifusaki.Controls.Add(Me.radHaifu_Uri)
        Me.pnlHaifusaki.Controls.Add(Me.radHaifu_Sir)
        Me.pnlHaifusaki.Location = New System.Drawing.Point(318, 1)
        Me.pnlHaifusaki.Name = "pnlHaifusaki"
        Me.pnlHaifusaki.Size = New System.Drawing.Size(202, 19)
        Me.pnlHaifusaki.TabIndex = 2
        '
        'radHaifu_Uri
        '
        Me.radHaifu_Uri.AutoSize = True
        Me.radHaifu_Uri.Location = New System.Drawing.Point(95, 0)
        Me.radHaifu_Uri.Name = "radHaifu_Uri"
        Me.radHaifu_Uri.Size = New System.Drawing.Size(81, 17)
        Me.radHaifu_Uri.TabIndex = 1
        Me.radHaifu_Uri.Text = "輸出経費"
        Me.radHaifu_Uri.UseVisualStyleBackColor = True
        '
        'radHaifu_Sir
        '
        Me.radHaifu_Sir.AutoSize = True
        Me.radHaifu_Sir.Checked = True
        Me.radHaifu_Sir.Location = New System.Drawing.Point(4, 0)
        Me.radHaifu_Sir.Name = "radHaifu_Sir"
        Me.radHaifu_Sir.Size = New System.Drawing.Size(81, 17)
        Me.radHaifu_Sir.TabIndex = 0
        Me.radHaifu_Sir.TabStop = True
        Me.radHaifu_Sir.Text = "輸入経費"
        Me.radHaifu_Sir.UseVisualStyleBackColor = True
        '
        'lblZeiKbn
        '
        Me.lblZeiKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiKbn.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn.Location = New System.Drawing.Point(613, 1)
        Me.lblZeiKbn.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiKbn.Name = "lblZeiKbn"
        Me.lblZeiKbn.Size = New System.Drawing.Size(101, 19)
        Me.lblZeiKbn.TabIndex = 9
        Me.lblZeiKbn.Text = "伝票毎外税"
        Me.lblZeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskNm2
        '
        Me.txtSirskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        Me.txtSirskNm2.TabIndex = 7
        Me.txtSirskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtSirskNm1
        '
        Me.txtSirskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        Me.txtSirskNm1.TabIndex = 6
        Me.txtSirskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        Me.txtSirskCd.TabIndex = 5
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
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 8
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(227, 1)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 19)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "配賦対象"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 4
        Me.lblSirsk_Title.Text = "仕入先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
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
        Me.grpHd.Location = New System.Drawing.Point(0, 60)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1226, 311)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1220, 292)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.Label20)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiHIn_Title)
        Me.pnlHdLine_4.Controls.Add(Me.Label13)
        Me.pnlHdLine_4.Controls.Add(Me.Label12)
        Me.pnlHdLine_4.Controls.Add(Me.Label11)
        Me.pnlHdLine_4.Controls.Add(Me.Label10)
        Me.pnlHdLine_4.Controls.Add(Me.Label9)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_8)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_7)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_6)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_5)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_4)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_3)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_2)
        Me.pnlHdLine_4.Controls.Add(Me.pnlKbn_1)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_8)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_7)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_8)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_6)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_7)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_5)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_6)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_4)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_5)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_3)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_8)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_4)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_7)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_2)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_6)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_3)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_5)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinCd_1)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_8)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_4)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_7)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_2)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_6)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_3)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_5)
        Me.pnlHdLine_4.Controls.Add(Me.cboKazei3)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_4)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_2)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_3)
        Me.pnlHdLine_4.Controls.Add(Me.txtKikaku_1)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_2)
        Me.pnlHdLine_4.Controls.Add(Me.txtHinNm1_1)
        Me.pnlHdLine_4.Controls.Add(Me.txtKin_1)
        Me.pnlHdLine_4.Controls.Add(Me.txtZei3)
        Me.pnlHdLine_4.Controls.Add(Me.cboKazei2)
        Me.pnlHdLine_4.Controls.Add(Me.cboKazei)
        Me.pnlHdLine_4.Controls.Add(Me.txtZei2)
        Me.pnlHdLine_4.Controls.Add(Me.lblZei_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtZei)
        Me.pnlHdLine_4.Controls.Add(Me.Label5)
        Me.pnlHdLine_4.Controls.Add(Me.Label4)
        Me.pnlHdLine_4.Controls.Add(Me.Label3)
        Me.pnlHdLine_4.Controls.Add(Me.Label2)
        Me.pnlHdLine_4.Controls.Add(Me.Label8)
        Me.pnlHdLine_4.Controls.Add(Me.Label7)
        Me.pnlHdLine_4.Controls.Add(Me.Label6)
        Me.pnlHdLine_4.Controls.Add(Me.Label1)
        Me.pnlHdLine_4.Controls.Add(Me.btnSaihaifu)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiKanzei)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiSyokeihi)
        Me.pnlHdLine_4.Controls.Add(Me.Label17)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiSonota)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiGokei_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihiGokei)
        Me.pnlHdLine_4.Controls.Add(Me.lblKeihi_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblKanzei_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1220, 226)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, -20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "輸出諸掛"
        '
        'lblKeihiHIn_Title
        '
        Me.lblKeihiHIn_Title.AutoSize = True
        Me.lblKeihiHIn_Title.Location = New System.Drawing.Point(7, 3)
        Me.lblKeihiHIn_Title.Name = "lblKeihiHIn_Title"
        Me.lblKeihiHIn_Title.Size = New System.Drawing.Size(63, 13)
        Me.lblKeihiHIn_Title.TabIndex = 20
        Me.lblKeihiHIn_Title.Text = "輸出諸掛"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(10, 185)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 18)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "８"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(10, 165)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 18)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "７"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(10, 145)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 18)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "６"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 125)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 18)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "５"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(10, 105)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 18)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "４"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKbn_8
        '
        Me.pnlKbn_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_8.Controls.Add(Me.radSonota_8)
        Me.pnlKbn_8.Controls.Add(Me.radSyokeihi_8)
        Me.pnlKbn_8.Controls.Add(Me.radKanzei_8)
        Me.pnlKbn_8.Location = New System.Drawing.Point(717, 185)
        Me.pnlKbn_8.Name = "pnlKbn_8"
        Me.pnlKbn_8.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_8.TabIndex = 39
        '
        'radSonota_8
        '
        Me.radSonota_8.AutoSize = True
        Me.radSonota_8.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_8.Name = "radSonota_8"
        Me.radSonota_8.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_8.TabIndex = 2
        Me.radSonota_8.Text = "その他"
        Me.radSonota_8.UseVisualStyleBackColor = True
        '
        'radSyokeihi_8
        '
        Me.radSyokeihi_8.AutoSize = True
        Me.radSyokeihi_8.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_8.Name = "radSyokeihi_8"
        Me.radSyokeihi_8.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_8.TabIndex = 1
        Me.radSyokeihi_8.Text = "諸経費"
        Me.radSyokeihi_8.UseVisualStyleBackColor = True
        '
        'radKanzei_8
        '
        Me.radKanzei_8.AutoSize = True
        Me.radKanzei_8.Checked = True
        Me.radKanzei_8.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_8.Name = "radKanzei_8"
        Me.radKanzei_8.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_8.TabIndex = 0
        Me.radKanzei_8.TabStop = True
        Me.radKanzei_8.Text = "関税"
        Me.radKanzei_8.UseVisualStyleBackColor = True
        '
        'pnlKbn_7
        '
        Me.pnlKbn_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_7.Controls.Add(Me.radSonota_7)
        Me.pnlKbn_7.Controls.Add(Me.radSyokeihi_7)
        Me.pnlKbn_7.Controls.Add(Me.radKanzei_7)
        Me.pnlKbn_7.Location = New System.Drawing.Point(717, 165)
        Me.pnlKbn_7.Name = "pnlKbn_7"
        Me.pnlKbn_7.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_7.TabIndex = 34
        '
        'radSonota_7
        '
        Me.radSonota_7.AutoSize = True
        Me.radSonota_7.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_7.Name = "radSonota_7"
        Me.radSonota_7.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_7.TabIndex = 2
        Me.radSonota_7.Text = "その他"
        Me.radSonota_7.UseVisualStyleBackColor = True
        '
        'radSyokeihi_7
        '
        Me.radSyokeihi_7.AutoSize = True
        Me.radSyokeihi_7.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_7.Name = "radSyokeihi_7"
        Me.radSyokeihi_7.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_7.TabIndex = 1
        Me.radSyokeihi_7.Text = "諸経費"
        Me.radSyokeihi_7.UseVisualStyleBackColor = True
        '
        'radKanzei_7
        '
        Me.radKanzei_7.AutoSize = True
        Me.radKanzei_7.Checked = True
        Me.radKanzei_7.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_7.Name = "radKanzei_7"
        Me.radKanzei_7.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_7.TabIndex = 0
        Me.radKanzei_7.TabStop = True
        Me.radKanzei_7.Text = "関税"
        Me.radKanzei_7.UseVisualStyleBackColor = True
        '
        'pnlKbn_6
        '
        Me.pnlKbn_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_6.Controls.Add(Me.radSonota_6)
        Me.pnlKbn_6.Controls.Add(Me.radSyokeihi_6)
        Me.pnlKbn_6.Controls.Add(Me.radKanzei_6)
        Me.pnlKbn_6.Location = New System.Drawing.Point(717, 145)
        Me.pnlKbn_6.Name = "pnlKbn_6"
        Me.pnlKbn_6.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_6.TabIndex = 29
        '
        'radSonota_6
        '
        Me.radSonota_6.AutoSize = True
        Me.radSonota_6.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_6.Name = "radSonota_6"
        Me.radSonota_6.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_6.TabIndex = 2
        Me.radSonota_6.Text = "その他"
        Me.radSonota_6.UseVisualStyleBackColor = True
        '
        'radSyokeihi_6
        '
        Me.radSyokeihi_6.AutoSize = True
        Me.radSyokeihi_6.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_6.Name = "radSyokeihi_6"
        Me.radSyokeihi_6.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_6.TabIndex = 1
        Me.radSyokeihi_6.Text = "諸経費"
        Me.radSyokeihi_6.UseVisualStyleBackColor = True
        '
        'radKanzei_6
        '
        Me.radKanzei_6.AutoSize = True
        Me.radKanzei_6.Checked = True
        Me.radKanzei_6.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_6.Name = "radKanzei_6"
        Me.radKanzei_6.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_6.TabIndex = 0
        Me.radKanzei_6.TabStop = True
        Me.radKanzei_6.Text = "関税"
        Me.radKanzei_6.UseVisualStyleBackColor = True
        '
        'pnlKbn_5
        '
        Me.pnlKbn_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_5.Controls.Add(Me.radSonota_5)
        Me.pnlKbn_5.Controls.Add(Me.radSyokeihi_5)
        Me.pnlKbn_5.Controls.Add(Me.radKanzei_5)
        Me.pnlKbn_5.Location = New System.Drawing.Point(717, 125)
        Me.pnlKbn_5.Name = "pnlKbn_5"
        Me.pnlKbn_5.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_5.TabIndex = 24
        '
        'radSonota_5
        '
        Me.radSonota_5.AutoSize = True
        Me.radSonota_5.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_5.Name = "radSonota_5"
        Me.radSonota_5.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_5.TabIndex = 2
        Me.radSonota_5.Text = "その他"
        Me.radSonota_5.UseVisualStyleBackColor = True
        '
        'radSyokeihi_5
        '
        Me.radSyokeihi_5.AutoSize = True
        Me.radSyokeihi_5.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_5.Name = "radSyokeihi_5"
        Me.radSyokeihi_5.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_5.TabIndex = 1
        Me.radSyokeihi_5.Text = "諸経費"
        Me.radSyokeihi_5.UseVisualStyleBackColor = True
        '
        'radKanzei_5
        '
        Me.radKanzei_5.AutoSize = True
        Me.radKanzei_5.Checked = True
        Me.radKanzei_5.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_5.Name = "radKanzei_5"
        Me.radKanzei_5.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_5.TabIndex = 0
        Me.radKanzei_5.TabStop = True
        Me.radKanzei_5.Text = "関税"
        Me.radKanzei_5.UseVisualStyleBackColor = True
        '
        'pnlKbn_4
        '
        Me.pnlKbn_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_4.Controls.Add(Me.radSonota_4)
        Me.pnlKbn_4.Controls.Add(Me.radSyokeihi_4)
        Me.pnlKbn_4.Controls.Add(Me.radKanzei_4)
        Me.pnlKbn_4.Location = New System.Drawing.Point(717, 105)
        Me.pnlKbn_4.Name = "pnlKbn_4"
        Me.pnlKbn_4.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_4.TabIndex = 19
        '
        'radSonota_4
        '
        Me.radSonota_4.AutoSize = True
        Me.radSonota_4.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_4.Name = "radSonota_4"
        Me.radSonota_4.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_4.TabIndex = 2
        Me.radSonota_4.Text = "その他"
        Me.radSonota_4.UseVisualStyleBackColor = True
        '
        'radSyokeihi_4
        '
        Me.radSyokeihi_4.AutoSize = True
        Me.radSyokeihi_4.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_4.Name = "radSyokeihi_4"
        Me.radSyokeihi_4.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_4.TabIndex = 1
        Me.radSyokeihi_4.Text = "諸経費"
        Me.radSyokeihi_4.UseVisualStyleBackColor = True
        '
        'radKanzei_4
        '
        Me.radKanzei_4.AutoSize = True
        Me.radKanzei_4.Checked = True
        Me.radKanzei_4.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_4.Name = "radKanzei_4"
        Me.radKanzei_4.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_4.TabIndex = 0
        Me.radKanzei_4.TabStop = True
        Me.radKanzei_4.Text = "関税"
        Me.radKanzei_4.UseVisualStyleBackColor = True
        '
        'pnlKbn_3
        '
        Me.pnlKbn_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_3.Controls.Add(Me.radSonota_3)
        Me.pnlKbn_3.Controls.Add(Me.radSyokeihi_3)
        Me.pnlKbn_3.Controls.Add(Me.radKanzei_3)
        Me.pnlKbn_3.Location = New System.Drawing.Point(717, 85)
        Me.pnlKbn_3.Name = "pnlKbn_3"
        Me.pnlKbn_3.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_3.TabIndex = 14
        '
        'radSonota_3
        '
        Me.radSonota_3.AutoSize = True
        Me.radSonota_3.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_3.Name = "radSonota_3"
        Me.radSonota_3.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_3.TabIndex = 2
        Me.radSonota_3.Text = "その他"
        Me.radSonota_3.UseVisualStyleBackColor = True
        '
        'radSyokeihi_3
        '
        Me.radSyokeihi_3.AutoSize = True
        Me.radSyokeihi_3.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_3.Name = "radSyokeihi_3"
        Me.radSyokeihi_3.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_3.TabIndex = 1
        Me.radSyokeihi_3.Text = "諸経費"
        Me.radSyokeihi_3.UseVisualStyleBackColor = True
        '
        'radKanzei_3
        '
        Me.radKanzei_3.AutoSize = True
        Me.radKanzei_3.Checked = True
        Me.radKanzei_3.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_3.Name = "radKanzei_3"
        Me.radKanzei_3.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_3.TabIndex = 0
        Me.radKanzei_3.TabStop = True
        Me.radKanzei_3.Text = "関税"
        Me.radKanzei_3.UseVisualStyleBackColor = True
        '
        'pnlKbn_2
        '
        Me.pnlKbn_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_2.Controls.Add(Me.radSonota_2)
        Me.pnlKbn_2.Controls.Add(Me.radSyokeihi_2)
        Me.pnlKbn_2.Controls.Add(Me.radKanzei_2)
        Me.pnlKbn_2.Location = New System.Drawing.Point(717, 65)
        Me.pnlKbn_2.Name = "pnlKbn_2"
        Me.pnlKbn_2.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_2.TabIndex = 9
        '
        'radSonota_2
        '
        Me.radSonota_2.AutoSize = True
        Me.radSonota_2.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_2.Name = "radSonota_2"
        Me.radSonota_2.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_2.TabIndex = 2
        Me.radSonota_2.Text = "その他"
        Me.radSonota_2.UseVisualStyleBackColor = True
        '
        'radSyokeihi_2
        '
        Me.radSyokeihi_2.AutoSize = True
        Me.radSyokeihi_2.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_2.Name = "radSyokeihi_2"
        Me.radSyokeihi_2.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_2.TabIndex = 1
        Me.radSyokeihi_2.Text = "諸経費"
        Me.radSyokeihi_2.UseVisualStyleBackColor = True
        '
        'radKanzei_2
        '
        Me.radKanzei_2.AutoSize = True
        Me.radKanzei_2.Checked = True
        Me.radKanzei_2.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_2.Name = "radKanzei_2"
        Me.radKanzei_2.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_2.TabIndex = 0
        Me.radKanzei_2.TabStop = True
        Me.radKanzei_2.Text = "関税"
        Me.radKanzei_2.UseVisualStyleBackColor = True
        '
        'pnlKbn_1
        '
        Me.pnlKbn_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKbn_1.Controls.Add(Me.radSonota_1)
        Me.pnlKbn_1.Controls.Add(Me.radSyokeihi_1)
        Me.pnlKbn_1.Controls.Add(Me.radKanzei_1)
        Me.pnlKbn_1.Location = New System.Drawing.Point(717, 45)
        Me.pnlKbn_1.Name = "pnlKbn_1"
        Me.pnlKbn_1.Size = New System.Drawing.Size(243, 19)
        Me.pnlKbn_1.TabIndex = 4
        '
        'radSonota_1
        '
        Me.radSonota_1.AutoSize = True
        Me.radSonota_1.Location = New System.Drawing.Point(166, 1)
        Me.radSonota_1.Name = "radSonota_1"
        Me.radSonota_1.Size = New System.Drawing.Size(67, 17)
        Me.radSonota_1.TabIndex = 2
        Me.radSonota_1.Text = "その他"
        Me.radSonota_1.UseVisualStyleBackColor = True
        '
        'radSyokeihi_1
        '
        Me.radSyokeihi_1.AutoSize = True
        Me.radSyokeihi_1.Location = New System.Drawing.Point(78, 1)
        Me.radSyokeihi_1.Name = "radSyokeihi_1"
        Me.radSyokeihi_1.Size = New System.Drawing.Size(67, 17)
        Me.radSyokeihi_1.TabIndex = 1
        Me.radSyokeihi_1.Text = "諸経費"
        Me.radSyokeihi_1.UseVisualStyleBackColor = True
        '
        'radKanzei_1
        '
        Me.radKanzei_1.AutoSize = True
        Me.radKanzei_1.Checked = True
        Me.radKanzei_1.Location = New System.Drawing.Point(4, 1)
        Me.radKanzei_1.Name = "radKanzei_1"
        Me.radKanzei_1.Size = New System.Drawing.Size(53, 17)
        Me.radKanzei_1.TabIndex = 0
        Me.radKanzei_1.TabStop = True
        Me.radKanzei_1.Text = "関税"
        Me.radKanzei_1.UseVisualStyleBackColor = True
        '
        'txtHinCd_8
        '
        Me.txtHinCd_8.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_8.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_8.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_8.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_8.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_8.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_8.Format = "Aa9#"
        Me.txtHinCd_8.HighlightText = True
        Me.txtHinCd_8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_8.Location = New System.Drawing.Point(42, 185)
        Me.txtHinCd_8.MaxLength = 14
        Me.txtHinCd_8.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_8.Name = "txtHinCd_8"
        Me.txtHinCd_8.orgInvalidCdClear = True
        Me.txtHinCd_8.orgLabelNm1 = Nothing
        Me.txtHinCd_8.orgLabelNm2 = Nothing
        Me.txtHinCd_8.orgLabelRm = Nothing
        Me.txtHinCd_8.orgNeedKeyDownSansyo = True
        Me.txtHinCd_8.orgNeedValidCheck = True
        Me.txtHinCd_8.orgNeedZaikoYou = False
        Me.txtHinCd_8.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_8.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_8.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_8.TabIndex = 35
        '
        'txtHinCd_7
        '
        Me.txtHinCd_7.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_7.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_7.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_7.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_7.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_7.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_7.Format = "Aa9#"
        Me.txtHinCd_7.HighlightText = True
        Me.txtHinCd_7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_7.Location = New System.Drawing.Point(42, 165)
        Me.txtHinCd_7.MaxLength = 14
        Me.txtHinCd_7.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_7.Name = "txtHinCd_7"
        Me.txtHinCd_7.orgInvalidCdClear = True
        Me.txtHinCd_7.orgLabelNm1 = Nothing
        Me.txtHinCd_7.orgLabelNm2 = Nothing
        Me.txtHinCd_7.orgLabelRm = Nothing
        Me.txtHinCd_7.orgNeedKeyDownSansyo = True
        Me.txtHinCd_7.orgNeedValidCheck = True
        Me.txtHinCd_7.orgNeedZaikoYou = False
        Me.txtHinCd_7.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_7.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_7.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_7.TabIndex = 30
        '
        'txtKikaku_8
        '
        Me.txtKikaku_8.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_8.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_8.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_8.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_8.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_8.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_8.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_8.HighlightText = True
        Me.txtKikaku_8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_8.Location = New System.Drawing.Point(466, 185)
        Me.txtKikaku_8.MaxLength = 20
        Me.txtKikaku_8.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_8.Name = "txtKikaku_8"
        Me.txtKikaku_8.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_8.TabIndex = 37
        Me.txtKikaku_8.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_6
        '
        Me.txtHinCd_6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_6.Format = "Aa9#"
        Me.txtHinCd_6.HighlightText = True
        Me.txtHinCd_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_6.Location = New System.Drawing.Point(42, 145)
        Me.txtHinCd_6.MaxLength = 14
        Me.txtHinCd_6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_6.Name = "txtHinCd_6"
        Me.txtHinCd_6.orgInvalidCdClear = True
        Me.txtHinCd_6.orgLabelNm1 = Nothing
        Me.txtHinCd_6.orgLabelNm2 = Nothing
        Me.txtHinCd_6.orgLabelRm = Nothing
        Me.txtHinCd_6.orgNeedKeyDownSansyo = True
        Me.txtHinCd_6.orgNeedValidCheck = True
        Me.txtHinCd_6.orgNeedZaikoYou = False
        Me.txtHinCd_6.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_6.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_6.TabIndex = 25
        '
        'txtKikaku_7
        '
        Me.txtKikaku_7.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_7.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_7.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_7.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_7.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_7.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_7.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_7.HighlightText = True
        Me.txtKikaku_7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_7.Location = New System.Drawing.Point(466, 165)
        Me.txtKikaku_7.MaxLength = 20
        Me.txtKikaku_7.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_7.Name = "txtKikaku_7"
        Me.txtKikaku_7.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_7.TabIndex = 32
        Me.txtKikaku_7.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_5
        '
        Me.txtHinCd_5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_5.Format = "Aa9#"
        Me.txtHinCd_5.HighlightText = True
        Me.txtHinCd_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_5.Location = New System.Drawing.Point(42, 125)
        Me.txtHinCd_5.MaxLength = 14
        Me.txtHinCd_5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_5.Name = "txtHinCd_5"
        Me.txtHinCd_5.orgInvalidCdClear = True
        Me.txtHinCd_5.orgLabelNm1 = Nothing
        Me.txtHinCd_5.orgLabelNm2 = Nothing
        Me.txtHinCd_5.orgLabelRm = Nothing
        Me.txtHinCd_5.orgNeedKeyDownSansyo = True
        Me.txtHinCd_5.orgNeedValidCheck = True
        Me.txtHinCd_5.orgNeedZaikoYou = False
        Me.txtHinCd_5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_5.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_5.TabIndex = 20
        '
        'txtKikaku_6
        '
        Me.txtKikaku_6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_6.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_6.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_6.HighlightText = True
        Me.txtKikaku_6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_6.Location = New System.Drawing.Point(466, 145)
        Me.txtKikaku_6.MaxLength = 20
        Me.txtKikaku_6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_6.Name = "txtKikaku_6"
        Me.txtKikaku_6.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_6.TabIndex = 27
        Me.txtKikaku_6.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_4
        '
        Me.txtHinCd_4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_4.Format = "Aa9#"
        Me.txtHinCd_4.HighlightText = True
        Me.txtHinCd_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_4.Location = New System.Drawing.Point(42, 105)
        Me.txtHinCd_4.MaxLength = 14
        Me.txtHinCd_4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_4.Name = "txtHinCd_4"
        Me.txtHinCd_4.orgInvalidCdClear = True
        Me.txtHinCd_4.orgLabelNm1 = Nothing
        Me.txtHinCd_4.orgLabelNm2 = Nothing
        Me.txtHinCd_4.orgLabelRm = Nothing
        Me.txtHinCd_4.orgNeedKeyDownSansyo = True
        Me.txtHinCd_4.orgNeedValidCheck = True
        Me.txtHinCd_4.orgNeedZaikoYou = False
        Me.txtHinCd_4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_4.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_4.TabIndex = 15
        '
        'txtKikaku_5
        '
        Me.txtKikaku_5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_5.HighlightText = True
        Me.txtKikaku_5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_5.Location = New System.Drawing.Point(466, 125)
        Me.txtKikaku_5.MaxLength = 20
        Me.txtKikaku_5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_5.Name = "txtKikaku_5"
        Me.txtKikaku_5.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_5.TabIndex = 22
        Me.txtKikaku_5.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_3
        '
        Me.txtHinCd_3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_3.Format = "Aa9#"
        Me.txtHinCd_3.HighlightText = True
        Me.txtHinCd_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_3.Location = New System.Drawing.Point(42, 85)
        Me.txtHinCd_3.MaxLength = 14
        Me.txtHinCd_3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_3.Name = "txtHinCd_3"
        Me.txtHinCd_3.orgInvalidCdClear = True
        Me.txtHinCd_3.orgLabelNm1 = Nothing
        Me.txtHinCd_3.orgLabelNm2 = Nothing
        Me.txtHinCd_3.orgLabelRm = Nothing
        Me.txtHinCd_3.orgNeedKeyDownSansyo = True
        Me.txtHinCd_3.orgNeedValidCheck = True
        Me.txtHinCd_3.orgNeedZaikoYou = False
        Me.txtHinCd_3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_3.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_3.TabIndex = 10
        '
        'txtHinNm1_8
        '
        Me.txtHinNm1_8.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_8.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_8.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_8.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_8.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_8.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_8.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_8.HighlightText = True
        Me.txtHinNm1_8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_8.Location = New System.Drawing.Point(164, 185)
        Me.txtHinNm1_8.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_8.Name = "txtHinNm1_8"
        Me.txtHinNm1_8.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_8.TabIndex = 36
        Me.txtHinNm1_8.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKikaku_4
        '
        Me.txtKikaku_4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_4.HighlightText = True
        Me.txtKikaku_4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_4.Location = New System.Drawing.Point(466, 105)
        Me.txtKikaku_4.MaxLength = 20
        Me.txtKikaku_4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_4.Name = "txtKikaku_4"
        Me.txtKikaku_4.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_4.TabIndex = 17
        Me.txtKikaku_4.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinNm1_7
        '
        Me.txtHinNm1_7.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_7.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_7.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_7.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_7.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_7.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_7.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_7.HighlightText = True
        Me.txtHinNm1_7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_7.Location = New System.Drawing.Point(164, 165)
        Me.txtHinNm1_7.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_7.Name = "txtHinNm1_7"
        Me.txtHinNm1_7.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_7.TabIndex = 31
        Me.txtHinNm1_7.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_2
        '
        Me.txtHinCd_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_2.Format = "Aa9#"
        Me.txtHinCd_2.HighlightText = True
        Me.txtHinCd_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_2.Location = New System.Drawing.Point(42, 65)
        Me.txtHinCd_2.MaxLength = 14
        Me.txtHinCd_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_2.Name = "txtHinCd_2"
        Me.txtHinCd_2.orgInvalidCdClear = True
        Me.txtHinCd_2.orgLabelNm1 = Nothing
        Me.txtHinCd_2.orgLabelNm2 = Nothing
        Me.txtHinCd_2.orgLabelRm = Nothing
        Me.txtHinCd_2.orgNeedKeyDownSansyo = True
        Me.txtHinCd_2.orgNeedValidCheck = True
        Me.txtHinCd_2.orgNeedZaikoYou = False
        Me.txtHinCd_2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_2.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_2.TabIndex = 5
        '
        'txtHinNm1_6
        '
        Me.txtHinNm1_6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_6.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_6.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_6.HighlightText = True
        Me.txtHinNm1_6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_6.Location = New System.Drawing.Point(164, 145)
        Me.txtHinNm1_6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_6.Name = "txtHinNm1_6"
        Me.txtHinNm1_6.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_6.TabIndex = 26
        Me.txtHinNm1_6.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKikaku_3
        '
        Me.txtKikaku_3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_3.HighlightText = True
        Me.txtKikaku_3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_3.Location = New System.Drawing.Point(466, 85)
        Me.txtKikaku_3.MaxLength = 20
        Me.txtKikaku_3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_3.Name = "txtKikaku_3"
        Me.txtKikaku_3.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_3.TabIndex = 12
        Me.txtKikaku_3.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinNm1_5
        '
        Me.txtHinNm1_5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_5.HighlightText = True
        Me.txtHinNm1_5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_5.Location = New System.Drawing.Point(164, 125)
        Me.txtHinNm1_5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_5.Name = "txtHinNm1_5"
        Me.txtHinNm1_5.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_5.TabIndex = 21
        Me.txtHinNm1_5.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHinCd_1
        '
        Me.txtHinCd_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_1.Format = "Aa9#"
        Me.txtHinCd_1.HighlightText = True
        Me.txtHinCd_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_1.Location = New System.Drawing.Point(42, 45)
        Me.txtHinCd_1.MaxLength = 14
        Me.txtHinCd_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_1.Name = "txtHinCd_1"
        Me.txtHinCd_1.orgInvalidCdClear = True
        Me.txtHinCd_1.orgLabelNm1 = Nothing
        Me.txtHinCd_1.orgLabelNm2 = Nothing
        Me.txtHinCd_1.orgLabelRm = Nothing
        Me.txtHinCd_1.orgNeedKeyDownSansyo = True
        Me.txtHinCd_1.orgNeedValidCheck = True
        Me.txtHinCd_1.orgNeedZaikoYou = False
        Me.txtHinCd_1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.GcShortcut1.SetShortcuts(Me.txtHinCd_1, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtHinCd_1}, New String() {"ShortcutClear"}))
        Me.txtHinCd_1.Size = New System.Drawing.Size(120, 19)
        Me.txtHinCd_1.TabIndex = 0
        '
        'txtKin_8
        '
        Me.txtKin_8.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_8.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_8.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_8.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_8.DropDown.AllowDrop = False
        Me.txtKin_8.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_8.HighlightText = True
        Me.txtKin_8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_8.Location = New System.Drawing.Point(624, 185)
        Me.txtKin_8.Name = "txtKin_8"
        Me.txtKin_8.orgDisableArrowKeys = False
        Me.txtKin_8.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_8.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_8.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_8.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_8.Spin.AllowSpin = False
        Me.txtKin_8.Spin.SpinOnKeys = False
        Me.txtKin_8.Spin.SpinOnWheel = False
        Me.txtKin_8.Spin.Wrap = False
        Me.txtKin_8.TabIndex = 38
        Me.txtKin_8.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtHinNm1_4
        '
        Me.txtHinNm1_4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_4.HighlightText = True
        Me.txtHinNm1_4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_4.Location = New System.Drawing.Point(164, 105)
        Me.txtHinNm1_4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_4.Name = "txtHinNm1_4"
        Me.txtHinNm1_4.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_4.TabIndex = 16
        Me.txtHinNm1_4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_7
        '
        Me.txtKin_7.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_7.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_7.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_7.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_7.DropDown.AllowDrop = False
        Me.txtKin_7.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_7.HighlightText = True
        Me.txtKin_7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_7.Location = New System.Drawing.Point(624, 165)
        Me.txtKin_7.Name = "txtKin_7"
        Me.txtKin_7.orgDisableArrowKeys = False
        Me.txtKin_7.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_7.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_7.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_7.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_7.Spin.AllowSpin = False
        Me.txtKin_7.Spin.SpinOnKeys = False
        Me.txtKin_7.Spin.SpinOnWheel = False
        Me.txtKin_7.Spin.Wrap = False
        Me.txtKin_7.TabIndex = 33
        Me.txtKin_7.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKikaku_2
        '
        Me.txtKikaku_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_2.HighlightText = True
        Me.txtKikaku_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_2.Location = New System.Drawing.Point(466, 65)
        Me.txtKikaku_2.MaxLength = 20
        Me.txtKikaku_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_2.Name = "txtKikaku_2"
        Me.txtKikaku_2.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_2.TabIndex = 7
        Me.txtKikaku_2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_6
        '
        Me.txtKin_6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_6.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_6.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_6.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_6.DropDown.AllowDrop = False
        Me.txtKin_6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_6.HighlightText = True
        Me.txtKin_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_6.Location = New System.Drawing.Point(624, 145)
        Me.txtKin_6.Name = "txtKin_6"
        Me.txtKin_6.orgDisableArrowKeys = False
        Me.txtKin_6.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_6.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_6.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_6.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_6.Spin.AllowSpin = False
        Me.txtKin_6.Spin.SpinOnKeys = False
        Me.txtKin_6.Spin.SpinOnWheel = False
        Me.txtKin_6.Spin.Wrap = False
        Me.txtKin_6.TabIndex = 28
        Me.txtKin_6.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtHinNm1_3
        '
        Me.txtHinNm1_3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_3.HighlightText = True
        Me.txtHinNm1_3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_3.Location = New System.Drawing.Point(164, 85)
        Me.txtHinNm1_3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_3.Name = "txtHinNm1_3"
        Me.txtHinNm1_3.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_3.TabIndex = 11
        Me.txtHinNm1_3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_5
        '
        Me.txtKin_5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_5.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_5.DropDown.AllowDrop = False
        Me.txtKin_5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_5.HighlightText = True
        Me.txtKin_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_5.Location = New System.Drawing.Point(624, 125)
        Me.txtKin_5.Name = "txtKin_5"
        Me.txtKin_5.orgDisableArrowKeys = False
        Me.txtKin_5.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_5.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_5.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_5.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_5.Spin.AllowSpin = False
        Me.txtKin_5.Spin.SpinOnKeys = False
        Me.txtKin_5.Spin.SpinOnWheel = False
        Me.txtKin_5.Spin.Wrap = False
        Me.txtKin_5.TabIndex = 23
        Me.txtKin_5.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'cboKazei3
        '
        Me.cboKazei3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKazei3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazei3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei3.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKazei3.DropDown.AllowResize = False
        Me.cboKazei3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazei3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazei3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKazei3.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei3.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKazei3.ListHeaderPane.Visible = False
        Me.cboKazei3.Location = New System.Drawing.Point(1126, 189)
        Me.cboKazei3.Name = "cboKazei3"
        Me.cboKazei3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazei3.Size = New System.Drawing.Size(55, 19)
        Me.cboKazei3.Spin.Wrap = False
        Me.cboKazei3.TabIndex = 50
        '
        'txtKin_4
        '
        Me.txtKin_4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_4.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_4.DropDown.AllowDrop = False
        Me.txtKin_4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_4.HighlightText = True
        Me.txtKin_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_4.Location = New System.Drawing.Point(624, 105)
        Me.txtKin_4.Name = "txtKin_4"
        Me.txtKin_4.orgDisableArrowKeys = False
        Me.txtKin_4.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_4.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_4.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_4.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_4.Spin.AllowSpin = False
        Me.txtKin_4.Spin.SpinOnKeys = False
        Me.txtKin_4.Spin.SpinOnWheel = False
        Me.txtKin_4.Spin.Wrap = False
        Me.txtKin_4.TabIndex = 18
        Me.txtKin_4.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtHinNm1_2
        '
        Me.txtHinNm1_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_2.HighlightText = True
        Me.txtHinNm1_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_2.Location = New System.Drawing.Point(164, 65)
        Me.txtHinNm1_2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_2.Name = "txtHinNm1_2"
        Me.txtHinNm1_2.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_2.TabIndex = 6
        Me.txtHinNm1_2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_3
        '
        Me.txtKin_3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_3.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_3.DropDown.AllowDrop = False
        Me.txtKin_3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_3.HighlightText = True
        Me.txtKin_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_3.Location = New System.Drawing.Point(624, 85)
        Me.txtKin_3.Name = "txtKin_3"
        Me.txtKin_3.orgDisableArrowKeys = False
        Me.txtKin_3.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_3.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_3.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_3.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_3.Spin.AllowSpin = False
        Me.txtKin_3.Spin.SpinOnKeys = False
        Me.txtKin_3.Spin.SpinOnWheel = False
        Me.txtKin_3.Spin.Wrap = False
        Me.txtKin_3.TabIndex = 13
        Me.txtKin_3.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtKikaku_1
        '
        Me.txtKikaku_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku_1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku_1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku_1.HighlightText = True
        Me.txtKikaku_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku_1.Location = New System.Drawing.Point(466, 45)
        Me.txtKikaku_1.MaxLength = 20
        Me.txtKikaku_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku_1.Name = "txtKikaku_1"
        Me.txtKikaku_1.Size = New System.Drawing.Size(156, 19)
        Me.txtKikaku_1.TabIndex = 2
        Me.txtKikaku_1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_2
        '
        Me.txtKin_2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_2.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_2.DropDown.AllowDrop = False
        Me.txtKin_2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_2.HighlightText = True
        Me.txtKin_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_2.Location = New System.Drawing.Point(624, 65)
        Me.txtKin_2.Name = "txtKin_2"
        Me.txtKin_2.orgDisableArrowKeys = False
        Me.txtKin_2.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_2.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_2.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_2.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_2.Spin.AllowSpin = False
        Me.txtKin_2.Spin.SpinOnKeys = False
        Me.txtKin_2.Spin.SpinOnWheel = False
        Me.txtKin_2.Spin.Wrap = False
        Me.txtKin_2.TabIndex = 8
        Me.txtKin_2.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtHinNm1_1
        '
        Me.txtHinNm1_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm1_1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm1_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1_1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1_1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1_1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm1_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1_1.HighlightText = True
        Me.txtHinNm1_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1_1.Location = New System.Drawing.Point(164, 45)
        Me.txtHinNm1_1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1_1.Name = "txtHinNm1_1"
        Me.txtHinNm1_1.Size = New System.Drawing.Size(299, 19)
        Me.txtHinNm1_1.TabIndex = 1
        Me.txtHinNm1_1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKin_1
        '
        Me.txtKin_1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKin_1.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin_1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin_1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin_1.DropDown.AllowDrop = False
        Me.txtKin_1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin_1.HighlightText = True
        Me.txtKin_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin_1.Location = New System.Drawing.Point(624, 45)
        Me.txtKin_1.Name = "txtKin_1"
        Me.txtKin_1.orgDisableArrowKeys = False
        Me.txtKin_1.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKin_1.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin_1.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin_1.Size = New System.Drawing.Size(90, 19)
        Me.txtKin_1.Spin.AllowSpin = False
        Me.txtKin_1.Spin.SpinOnKeys = False
        Me.txtKin_1.Spin.SpinOnWheel = False
        Me.txtKin_1.Spin.Wrap = False
        Me.txtKin_1.TabIndex = 3
        Me.txtKin_1.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'txtZei3
        '
        Me.txtZei3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZei3.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZei3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZei3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZei3.DropDown.AllowDrop = False
        Me.txtZei3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZei3.HighlightText = True
        Me.txtZei3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZei3.Location = New System.Drawing.Point(1033, 189)
        Me.txtZei3.Name = "txtZei3"
        Me.txtZei3.orgDisableArrowKeys = False
        Me.txtZei3.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtZei3.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZei3.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZei3.Size = New System.Drawing.Size(90, 19)
        Me.txtZei3.Spin.AllowSpin = False
        Me.txtZei3.Spin.SpinOnKeys = False
        Me.txtZei3.Spin.SpinOnWheel = False
        Me.txtZei3.Spin.Wrap = False
        Me.txtZei3.TabIndex = 49
        Me.txtZei3.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'cboKazei2
        '
        Me.cboKazei2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKazei2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazei2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei2.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKazei2.DropDown.AllowResize = False
        Me.cboKazei2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazei2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazei2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKazei2.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei2.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKazei2.ListHeaderPane.Visible = False
        Me.cboKazei2.Location = New System.Drawing.Point(1126, 168)
        Me.cboKazei2.Name = "cboKazei2"
        Me.cboKazei2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazei2.Size = New System.Drawing.Size(55, 19)
        Me.cboKazei2.Spin.Wrap = False
        Me.cboKazei2.TabIndex = 48
        '
        'cboKazei
        '
        Me.cboKazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKazei.DropDown.AllowResize = False
        Me.cboKazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKazei.ListHeaderPane.Visible = False
        Me.cboKazei.Location = New System.Drawing.Point(1126, 147)
        Me.cboKazei.Name = "cboKazei"
        Me.cboKazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazei.Size = New System.Drawing.Size(55, 19)
        Me.cboKazei.Spin.Wrap = False
        Me.cboKazei.TabIndex = 46
        '
        'txtZei2
        '
        Me.txtZei2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZei2.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZei2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZei2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZei2.DropDown.AllowDrop = False
        Me.txtZei2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZei2.HighlightText = True
        Me.txtZei2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZei2.Location = New System.Drawing.Point(1033, 168)
        Me.txtZei2.Name = "txtZei2"
        Me.txtZei2.orgDisableArrowKeys = False
        Me.txtZei2.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtZei2.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZei2.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZei2.Size = New System.Drawing.Size(90, 19)
        Me.txtZei2.Spin.AllowSpin = False
        Me.txtZei2.Spin.SpinOnKeys = False
        Me.txtZei2.Spin.SpinOnWheel = False
        Me.txtZei2.Spin.Wrap = False
        Me.txtZei2.TabIndex = 47
        Me.txtZei2.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'lblZei_Title
        '
        Me.lblZei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZei_Title.Location = New System.Drawing.Point(963, 147)
        Me.lblZei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZei_Title.Name = "lblZei_Title"
        Me.lblZei_Title.Size = New System.Drawing.Size(70, 61)
        Me.lblZei_Title.TabIndex = 9
        Me.lblZei_Title.Text = C_SIR_DENPYOUZEI_HINMEI
        Me.lblZei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtZei
        '
        Me.txtZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZei.DropDown.AllowDrop = False
        Me.txtZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZei.HighlightText = True
        Me.txtZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZei.Location = New System.Drawing.Point(1033, 147)
        Me.txtZei.Name = "txtZei"
        Me.txtZei.orgDisableArrowKeys = False
        Me.txtZei.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtZei.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZei.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZei.Size = New System.Drawing.Size(90, 19)
        Me.txtZei.Spin.AllowSpin = False
        Me.txtZei.Spin.SpinOnKeys = False
        Me.txtZei.Spin.SpinOnWheel = False
        Me.txtZei.Spin.Wrap = False
        Me.txtZei.TabIndex = 45
        Me.txtZei.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(717, 24)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(243, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "輸出入経費区分"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(624, 24)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "金額"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(466, 24)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "品名２"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(164, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(299, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "品名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(10, 85)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 18)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "３"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(10, 65)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 18)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "２"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(10, 45)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "１"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(42, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "商品コード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSaihaifu
        '
        Me.btnSaihaifu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSaihaifu.ForeColor = System.Drawing.Color.White
        Me.btnSaihaifu.Location = New System.Drawing.Point(966, 110)
        Me.btnSaihaifu.Name = "btnSaihaifu"
        Me.btnSaihaifu.Size = New System.Drawing.Size(208, 36)
        Me.btnSaihaifu.TabIndex = 40
        Me.btnSaihaifu.Text = "再配賦"
        Me.btnSaihaifu.UseVisualStyleBackColor = False
        '
        'lblKeihiKanzei
        '
        Me.lblKeihiKanzei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKeihiKanzei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKeihiKanzei.ForeColor = System.Drawing.Color.Black
        Me.lblKeihiKanzei.Location = New System.Drawing.Point(1053, 24)
        Me.lblKeihiKanzei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKeihiKanzei.Name = "lblKeihiKanzei"
        Me.lblKeihiKanzei.Size = New System.Drawing.Size(120, 19)
        Me.lblKeihiKanzei.TabIndex = 7
        Me.lblKeihiKanzei.Text = "99,999,999,999"
        Me.lblKeihiKanzei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKeihiSyokeihi
        '
        Me.lblKeihiSyokeihi.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKeihiSyokeihi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKeihiSyokeihi.ForeColor = System.Drawing.Color.Black
        Me.lblKeihiSyokeihi.Location = New System.Drawing.Point(1053, 45)
        Me.lblKeihiSyokeihi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKeihiSyokeihi.Name = "lblKeihiSyokeihi"
        Me.lblKeihiSyokeihi.Size = New System.Drawing.Size(120, 19)
        Me.lblKeihiSyokeihi.TabIndex = 7
        Me.lblKeihiSyokeihi.Text = "99,999,999,999"
        Me.lblKeihiSyokeihi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(963, 87)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 19)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "合計"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeihiSonota
        '
        Me.lblKeihiSonota.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKeihiSonota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKeihiSonota.ForeColor = System.Drawing.Color.Black
        Me.lblKeihiSonota.Location = New System.Drawing.Point(1053, 66)
        Me.lblKeihiSonota.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKeihiSonota.Name = "lblKeihiSonota"
        Me.lblKeihiSonota.Size = New System.Drawing.Size(120, 19)
        Me.lblKeihiSonota.TabIndex = 7
        Me.lblKeihiSonota.Text = "99,999,999,999"
        Me.lblKeihiSonota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKeihiGokei_Title
        '
        Me.lblKeihiGokei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKeihiGokei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKeihiGokei_Title.Location = New System.Drawing.Point(963, 66)
        Me.lblKeihiGokei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKeihiGokei_Title.Name = "lblKeihiGokei_Title"
        Me.lblKeihiGokei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKeihiGokei_Title.TabIndex = 6
        Me.lblKeihiGokei_Title.Text = "その他"
        Me.lblKeihiGokei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeihiGokei
        '
        Me.lblKeihiGokei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKeihiGokei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKeihiGokei.ForeColor = System.Drawing.Color.Black
        Me.lblKeihiGokei.Location = New System.Drawing.Point(1053, 87)
        Me.lblKeihiGokei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKeihiGokei.Name = "lblKeihiGokei"
        Me.lblKeihiGokei.Size = New System.Drawing.Size(120, 19)
        Me.lblKeihiGokei.TabIndex = 7
        Me.lblKeihiGokei.Text = "99,999,999,999"
        Me.lblKeihiGokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKeihi_Title
        '
        Me.lblKeihi_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKeihi_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKeihi_Title.Location = New System.Drawing.Point(963, 45)
        Me.lblKeihi_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKeihi_Title.Name = "lblKeihi_Title"
        Me.lblKeihi_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKeihi_Title.TabIndex = 4
        Me.lblKeihi_Title.Text = "諸経費"
        Me.lblKeihi_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKanzei_Title
        '
        Me.lblKanzei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKanzei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKanzei_Title.Location = New System.Drawing.Point(963, 24)
        Me.lblKanzei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKanzei_Title.Name = "lblKanzei_Title"
        Me.lblKanzei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKanzei_Title.TabIndex = 2
        Me.lblKanzei_Title.Text = "関税"
        Me.lblKanzei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_3.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_3.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 42)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1220, 21)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(665, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 18
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(568, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, 21)
        Me.btnMemo.TabIndex = 6
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(369, 1)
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
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        Me.txtTekiNm1.Size = New System.Drawing.Size(174, 19)
        Me.txtTekiNm1.TabIndex = 2
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.pnlGenkakeFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblGenkakeFl_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 21)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1220, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'pnlGenkakeFl
        '
        Me.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Mae)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Cash)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Kake)
        Me.pnlGenkakeFl.Location = New System.Drawing.Point(903, 1)
        Me.pnlGenkakeFl.Name = "pnlGenkakeFl"
        Me.pnlGenkakeFl.Size = New System.Drawing.Size(170, 19)
        Me.pnlGenkakeFl.TabIndex = 5
        Me.pnlGenkakeFl.Visible = False
        '
        'radGenkakeFl_Mae
        '
        Me.radGenkakeFl_Mae.AutoSize = True
        Me.radGenkakeFl_Mae.Location = New System.Drawing.Point(523, 1)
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
        'lblGenkakeFl_Title
        '
        Me.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title.Location = New System.Drawing.Point(813, 1)
        Me.lblGenkakeFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title"
        Me.lblGenkakeFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenkakeFl_Title.TabIndex = 4
        Me.lblGenkakeFl_Title.Text = "現掛区分"
        Me.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGenkakeFl_Title.Visible = False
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
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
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
        Me.lblTanRm.Location = New System.Drawing.Point(157, 4)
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
        Me.pnlHdLine_1.Controls.Add(Me.lblHaifuDenNo_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtSirDenNo)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1220, 21)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'chkKeijoFl
        '
        Me.chkKeijoFl.Location = New System.Drawing.Point(500, 3)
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
        Me.txtSimeYmd.Location = New System.Drawing.Point(659, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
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
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(568, 1)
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
        Me.txtDenYmd.Location = New System.Drawing.Point(369, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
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
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(278, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 2
        Me.lblDenYmd_Title.Text = "仕入日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaifuDenNo_Title
        '
        Me.lblHaifuDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaifuDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblHaifuDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaifuDenNo_Title.Name = "lblHaifuDenNo_Title"
        Me.lblHaifuDenNo_Title.Size = New System.Drawing.Size(157, 19)
        Me.lblHaifuDenNo_Title.TabIndex = 0
        Me.lblHaifuDenNo_Title.Text = "配賦先 仕入伝票No"
        Me.lblHaifuDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirDenNo
        '
        Me.txtSirDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSirDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirDenNo.Format = "9"
        Me.txtSirDenNo.HighlightText = True
        Me.txtSirDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirDenNo.Location = New System.Drawing.Point(156, 1)
        Me.txtSirDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSirDenNo.MaxLength = 9
        Me.txtSirDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirDenNo.Name = "txtSirDenNo"
        Me.txtSirDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtSirDenNo.Size = New System.Drawing.Size(101, 19)
        Me.txtSirDenNo.TabIndex = 1
        Me.txtSirDenNo.Text = "999999999"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 582)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1228, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1228, 27)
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
        Me.grpBd.Location = New System.Drawing.Point(0, 371)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1226, 175)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "配賦先明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1220, 116)
        Me.pnlBd_Spd.TabIndex = 0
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
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 1
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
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
        Me.spd1.Size = New System.Drawing.Size(1220, 116)
        Me.spd1.TabIndex = 99
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 5)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 51
        Me.spd1_Main.RowCount = 5
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType157
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType158
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType159
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType160
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 99999999999.99R
        NumberCellType1.MinimumValue = -99999999999.99R
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 4).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 4).Value = 99999999999.0R
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.MaximumValue = 99999999999.99R
        NumberCellType2.MinimumValue = -99999999999.99R
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 5).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 5).Value = 99999999999.0R
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.MaximumValue = 99999999999.99R
        NumberCellType3.MinimumValue = -99999999999.99R
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 6).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 6).Value = 99999999999.0R
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.MaximumValue = 99999999999.99R
        NumberCellType4.MinimumValue = -99999999999.99R
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 7).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 7).Value = 99999999999.0R
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType161
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType162
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 9).Value = "XXXXXXXXXQXX"
        Me.spd1_Main.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType163
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 10).Value = "9999999999"
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 11).CellType = TextCellType164
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 12).CellType = TextCellType165
        Me.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 12).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).CellType = TextCellType166
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 13).Value = "9,999,999.9999"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "仕入金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "配賦(関税)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "配賦(諸経費)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "配賦(その他)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "配賦金額合計"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "LOTNo"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "LOT連番"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "仕入重量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "仕入数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "仕入単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "伝区"
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 50.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "商品コード"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 105.0!
        Me.spd1_Main.Columns.Get(2).Label = "品名"
        Me.spd1_Main.Columns.Get(2).Width = 216.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "型番・規格"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 110.0!
        Me.spd1_Main.Columns.Get(4).Label = "仕入金額"
        Me.spd1_Main.Columns.Get(4).Width = 96.0!
        Me.spd1_Main.Columns.Get(5).Label = "配賦(関税)"
        Me.spd1_Main.Columns.Get(5).Width = 100.0!
        Me.spd1_Main.Columns.Get(6).Label = "配賦(諸経費)"
        Me.spd1_Main.Columns.Get(6).Width = 100.0!
        Me.spd1_Main.Columns.Get(7).Label = "配賦(その他)"
        Me.spd1_Main.Columns.Get(7).Width = 100.0!
        Me.spd1_Main.Columns.Get(8).Label = "配賦金額合計"
        Me.spd1_Main.Columns.Get(8).Width = 100.0!
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "LOTNo"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 85.0!
        Me.spd1_Main.Columns.Get(10).Label = "LOT連番"
        Me.spd1_Main.Columns.Get(10).Width = 90.0!
        Me.spd1_Main.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Label = "仕入重量"
        Me.spd1_Main.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Width = 80.0!
        Me.spd1_Main.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(12).Label = "仕入数量"
        Me.spd1_Main.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(12).Width = 80.0!
        Me.spd1_Main.Columns.Get(13).Label = "仕入単価"
        Me.spd1_Main.Columns.Get(13).Width = 107.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spd1_Main.FrozenColumnCount = 5
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGokei_Sonota)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGokei_Keihi)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGap_Sonota)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGokei_Kanzei)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGap_Keihi)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGap_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGap_Kanzei)
        Me.pnlBd_Total.Controls.Add(Me.lblHaifuGokei_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 132)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1220, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblHaifuGokei_Sonota
        '
        Me.lblHaifuGokei_Sonota.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGokei_Sonota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGokei_Sonota.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGokei_Sonota.Location = New System.Drawing.Point(816, 0)
        Me.lblHaifuGokei_Sonota.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGokei_Sonota.Name = "lblHaifuGokei_Sonota"
        Me.lblHaifuGokei_Sonota.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGokei_Sonota.TabIndex = 15
        Me.lblHaifuGokei_Sonota.Text = "999,999,999"
        Me.lblHaifuGokei_Sonota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGokei_Keihi
        '
        Me.lblHaifuGokei_Keihi.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGokei_Keihi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGokei_Keihi.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGokei_Keihi.Location = New System.Drawing.Point(713, 0)
        Me.lblHaifuGokei_Keihi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGokei_Keihi.Name = "lblHaifuGokei_Keihi"
        Me.lblHaifuGokei_Keihi.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGokei_Keihi.TabIndex = 15
        Me.lblHaifuGokei_Keihi.Text = "999,999,999"
        Me.lblHaifuGokei_Keihi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGap_Sonota
        '
        Me.lblHaifuGap_Sonota.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGap_Sonota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGap_Sonota.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGap_Sonota.Location = New System.Drawing.Point(816, 19)
        Me.lblHaifuGap_Sonota.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGap_Sonota.Name = "lblHaifuGap_Sonota"
        Me.lblHaifuGap_Sonota.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGap_Sonota.TabIndex = 11
        Me.lblHaifuGap_Sonota.Text = "999,999,999"
        Me.lblHaifuGap_Sonota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGokei_Kanzei
        '
        Me.lblHaifuGokei_Kanzei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGokei_Kanzei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGokei_Kanzei.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGokei_Kanzei.Location = New System.Drawing.Point(612, 0)
        Me.lblHaifuGokei_Kanzei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGokei_Kanzei.Name = "lblHaifuGokei_Kanzei"
        Me.lblHaifuGokei_Kanzei.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGokei_Kanzei.TabIndex = 15
        Me.lblHaifuGokei_Kanzei.Text = "999,999,999"
        Me.lblHaifuGokei_Kanzei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGap_Keihi
        '
        Me.lblHaifuGap_Keihi.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGap_Keihi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGap_Keihi.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGap_Keihi.Location = New System.Drawing.Point(713, 19)
        Me.lblHaifuGap_Keihi.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGap_Keihi.Name = "lblHaifuGap_Keihi"
        Me.lblHaifuGap_Keihi.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGap_Keihi.TabIndex = 11
        Me.lblHaifuGap_Keihi.Text = "999,999,999"
        Me.lblHaifuGap_Keihi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGap_Title
        '
        Me.lblHaifuGap_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaifuGap_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGap_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGap_Title.Location = New System.Drawing.Point(522, 19)
        Me.lblHaifuGap_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblHaifuGap_Title.Name = "lblHaifuGap_Title"
        Me.lblHaifuGap_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaifuGap_Title.TabIndex = 14
        Me.lblHaifuGap_Title.Text = "差額"
        Me.lblHaifuGap_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaifuGap_Kanzei
        '
        Me.lblHaifuGap_Kanzei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHaifuGap_Kanzei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGap_Kanzei.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGap_Kanzei.Location = New System.Drawing.Point(612, 19)
        Me.lblHaifuGap_Kanzei.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHaifuGap_Kanzei.Name = "lblHaifuGap_Kanzei"
        Me.lblHaifuGap_Kanzei.Size = New System.Drawing.Size(100, 19)
        Me.lblHaifuGap_Kanzei.TabIndex = 11
        Me.lblHaifuGap_Kanzei.Text = "999,999,999"
        Me.lblHaifuGap_Kanzei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHaifuGokei_Title
        '
        Me.lblHaifuGokei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaifuGokei_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaifuGokei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaifuGokei_Title.Location = New System.Drawing.Point(522, 0)
        Me.lblHaifuGokei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblHaifuGokei_Title.Name = "lblHaifuGokei_Title"
        Me.lblHaifuGokei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaifuGokei_Title.TabIndex = 10
        Me.lblHaifuGokei_Title.Text = "配賦合計"
        Me.lblHaifuGokei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'FRM_D33_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1228, 651)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "FRM_D33_001"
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
        Me.pnlHaifusaki.ResumeLayout(False)
        Me.pnlHaifusaki.PerformLayout()
        CType(Me.txtSirskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_4.ResumeLayout(False)
        Me.pnlHdLine_4.PerformLayout()
        Me.pnlKbn_8.ResumeLayout(False)
        Me.pnlKbn_8.PerformLayout()
        Me.pnlKbn_7.ResumeLayout(False)
        Me.pnlKbn_7.PerformLayout()
        Me.pnlKbn_6.ResumeLayout(False)
        Me.pnlKbn_6.PerformLayout()
        Me.pnlKbn_5.ResumeLayout(False)
        Me.pnlKbn_5.PerformLayout()
        Me.pnlKbn_4.ResumeLayout(False)
        Me.pnlKbn_4.PerformLayout()
        Me.pnlKbn_3.ResumeLayout(False)
        Me.pnlKbn_3.PerformLayout()
        Me.pnlKbn_2.ResumeLayout(False)
        Me.pnlKbn_2.PerformLayout()
        Me.pnlKbn_1.ResumeLayout(False)
        Me.pnlKbn_1.PerformLayout()
        CType(Me.txtHinCd_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazei3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZei3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazei2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZei2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlHdLine_3.PerformLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        Me.pnlGenkakeFl.ResumeLayout(False)
        Me.pnlGenkakeFl.PerformLayout()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
