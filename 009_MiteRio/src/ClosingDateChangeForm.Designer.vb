Partial Class ClosingDateChangeForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClosingDateChangeForm))
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.grpKey = New System.Windows.Forms.GroupBox
        Me.pnlKey = New System.Windows.Forms.Panel
        Me.pnlMstType = New System.Windows.Forms.Panel
        Me.radMstType_Siha = New Ctl_ColorRadio
        Me.radMstType_Seiq = New Ctl_ColorRadio
        Me.lblMstType_Title = New System.Windows.Forms.Label
        Me.txtTargetCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton
        Me.lblTargetRm = New System.Windows.Forms.Label
        Me.lblTarget_Title = New System.Windows.Forms.Label
        Me.grpSyousai = New System.Windows.Forms.GroupBox
        Me.pnlSyousai = New System.Windows.Forms.Panel
        Me.lblKaisyuNm3_New = New System.Windows.Forms.Label
        Me.txtKaisyuCd3_New = New Ctl_GcCdBox(Me.components)
        Me.cboSimeYmd3_New = New Ctl_GcColorCombo(Me.components)
        Me.lblSimeYmd3_New_Title = New System.Windows.Forms.Label
        Me.lblKaisyuNm2_New = New System.Windows.Forms.Label
        Me.txtKaisyuCd2_New = New Ctl_GcCdBox(Me.components)
        Me.cboSimeYmd2_New = New Ctl_GcColorCombo(Me.components)
        Me.lblSimeYmd2_New_Title = New System.Windows.Forms.Label
        Me.lblKaisyuCd3_Old = New System.Windows.Forms.Label
        Me.lblKaisyuNm3_Old = New System.Windows.Forms.Label
        Me.lblSimeYmd3_Old = New System.Windows.Forms.Label
        Me.lblSimeYmd3_Old_Title = New System.Windows.Forms.Label
        Me.lblKaisyuCd2_Old = New System.Windows.Forms.Label
        Me.lblKaisyuNm2_Old = New System.Windows.Forms.Label
        Me.lblSimeYmd2_Old = New System.Windows.Forms.Label
        Me.lblSimeYmd2_Old_Title = New System.Windows.Forms.Label
        Me.lblHonketKaisyuCd_Old = New System.Windows.Forms.Label
        Me.lblChuketKaisyuCd_Old = New System.Windows.Forms.Label
        Me.lblKaisyuCd1_Old = New System.Windows.Forms.Label
        Me.lblHonketKaisyuNm_New = New System.Windows.Forms.Label
        Me.txtHonketKaisyuCd_New = New Ctl_GcCdBox(Me.components)
        Me.lblChuketKaisyuNm_New = New System.Windows.Forms.Label
        Me.txtChuketKaisyuCd_New = New Ctl_GcCdBox(Me.components)
        Me.lblHonketKaisyuNm_Old = New System.Windows.Forms.Label
        Me.lblChuketKaisyuNm_Old = New System.Windows.Forms.Label
        Me.lblKaisyuNm1_Old = New System.Windows.Forms.Label
        Me.lblKaisyuNm1_New = New System.Windows.Forms.Label
        Me.txtKaisyuCd1_New = New Ctl_GcCdBox(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lblNextDay_Of_OldSimeYmd_Limit = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblOldSimeYmd_Limit = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboHonketDD_New = New Ctl_GcColorCombo(Me.components)
        Me.cboHonketMM_New = New Ctl_GcColorCombo(Me.components)
        Me.cboChuketDD_New = New Ctl_GcColorCombo(Me.components)
        Me.cboChuketMM_New = New Ctl_GcColorCombo(Me.components)
        Me.lblHonket_Hi_New = New System.Windows.Forms.Label
        Me.lblHonket_Tuki_New = New System.Windows.Forms.Label
        Me.lblHonket_New_Title = New System.Windows.Forms.Label
        Me.lblChuket_Hi_New = New System.Windows.Forms.Label
        Me.lblChuket_Tuki_New = New System.Windows.Forms.Label
        Me.lblChuket_New_Title = New System.Windows.Forms.Label
        Me.cboSimeYmd1_New = New Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblSeiqKakuteiYmd = New System.Windows.Forms.Label
        Me.lblSeiqKakuteiYmd_Title = New System.Windows.Forms.Label
        Me.lblSeiqSimYmd = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblHonket_Hi_Old = New System.Windows.Forms.Label
        Me.lblHonketDD_Old = New System.Windows.Forms.Label
        Me.lblHonket_Tuki_Old = New System.Windows.Forms.Label
        Me.lblHonketMM_Old = New System.Windows.Forms.Label
        Me.lblHonket_Old_Title = New System.Windows.Forms.Label
        Me.lblChuket_Hi_Old = New System.Windows.Forms.Label
        Me.lblChuketDD_Old = New System.Windows.Forms.Label
        Me.lblChuket_Tuki_Old = New System.Windows.Forms.Label
        Me.lblChuketMM_Old = New System.Windows.Forms.Label
        Me.lblChuket_Old_Title = New System.Windows.Forms.Label
        Me.lblSimeYmd1_Old = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblTargetNm2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblTargetNm1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNewSimeYmd_1st = New Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblSimeTypeNm = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        Me.pnlMstType.SuspendLayout()
        CType(Me.txtTargetCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSyousai.SuspendLayout()
        Me.pnlSyousai.SuspendLayout()
        CType(Me.txtKaisyuCd3_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd3_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd2_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd2_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHonketKaisyuCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChuketKaisyuCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketDD_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketMM_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketDD_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketMM_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewSimeYmd_1st, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 600)
        Me.pnlFoot.Size = New System.Drawing.Size(784, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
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
        Me.pnlTitle.Size = New System.Drawing.Size(784, 34)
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
        Me.pnl1.Controls.Add(Me.grpSyousai)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(784, 539)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(457, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 15)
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
        Me.grpKey.Size = New System.Drawing.Size(782, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "対象指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblSimeTypeNm)
        Me.pnlKey.Controls.Add(Me.Label7)
        Me.pnlKey.Controls.Add(Me.pnlMstType)
        Me.pnlKey.Controls.Add(Me.lblMstType_Title)
        Me.pnlKey.Controls.Add(Me.txtTargetCd)
        Me.pnlKey.Controls.Add(Me.lblTargetRm)
        Me.pnlKey.Controls.Add(Me.lblTarget_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(776, 45)
        Me.pnlKey.TabIndex = 0
        '
        'pnlMstType
        '
        Me.pnlMstType.BackColor = System.Drawing.Color.Transparent
        Me.pnlMstType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMstType.Controls.Add(Me.radMstType_Siha)
        Me.pnlMstType.Controls.Add(Me.radMstType_Seiq)
        Me.pnlMstType.Location = New System.Drawing.Point(90, 1)
        Me.pnlMstType.Name = "pnlMstType"
        Me.pnlMstType.Size = New System.Drawing.Size(150, 19)
        Me.pnlMstType.TabIndex = 1
        '
        'radMstType_Siha
        '
        Me.radMstType_Siha.AutoSize = True
        Me.radMstType_Siha.Location = New System.Drawing.Point(77, 0)
        Me.radMstType_Siha.Name = "radMstType_Siha"
        Me.radMstType_Siha.Size = New System.Drawing.Size(67, 17)
        Me.radMstType_Siha.TabIndex = 1
        Me.radMstType_Siha.Text = "支払先"
        Me.radMstType_Siha.UseVisualStyleBackColor = True
        '
        'radMstType_Seiq
        '
        Me.radMstType_Seiq.AutoSize = True
        Me.radMstType_Seiq.Checked = True
        Me.radMstType_Seiq.Location = New System.Drawing.Point(4, 0)
        Me.radMstType_Seiq.Name = "radMstType_Seiq"
        Me.radMstType_Seiq.Size = New System.Drawing.Size(67, 17)
        Me.radMstType_Seiq.TabIndex = 0
        Me.radMstType_Seiq.TabStop = True
        Me.radMstType_Seiq.Text = "請求先"
        Me.radMstType_Seiq.UseVisualStyleBackColor = True
        '
        'lblMstType_Title
        '
        Me.lblMstType_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMstType_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMstType_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMstType_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblMstType_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMstType_Title.Name = "lblMstType_Title"
        Me.lblMstType_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMstType_Title.TabIndex = 0
        Me.lblMstType_Title.Text = "対象マスタ"
        Me.lblMstType_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTargetCd
        '
        Me.txtTargetCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTargetCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTargetCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTargetCd.BackColor = System.Drawing.Color.White
        Me.txtTargetCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTargetCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTargetCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTargetCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTargetCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTargetCd.ForeColor = System.Drawing.Color.Black
        Me.txtTargetCd.Format = "Aa9"
        Me.txtTargetCd.HighlightText = True
        Me.txtTargetCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTargetCd.Location = New System.Drawing.Point(90, 22)
        Me.txtTargetCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTargetCd.MaxLength = 14
        Me.txtTargetCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTargetCd.Name = "txtTargetCd"
        Me.txtTargetCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtTargetCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTargetCd.TabIndex = 3
        Me.txtTargetCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblTargetRm
        '
        Me.lblTargetRm.ForeColor = System.Drawing.Color.Black
        Me.lblTargetRm.Location = New System.Drawing.Point(215, 22)
        Me.lblTargetRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTargetRm.Name = "lblTargetRm"
        Me.lblTargetRm.Size = New System.Drawing.Size(150, 19)
        Me.lblTargetRm.TabIndex = 4
        Me.lblTargetRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTargetRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTarget_Title
        '
        Me.lblTarget_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTarget_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTarget_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTarget_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblTarget_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTarget_Title.Name = "lblTarget_Title"
        Me.lblTarget_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTarget_Title.TabIndex = 2
        Me.lblTarget_Title.Text = "対象コード"
        Me.lblTarget_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSyousai
        '
        Me.grpSyousai.BackColor = System.Drawing.Color.Transparent
        Me.grpSyousai.Controls.Add(Me.pnlSyousai)
        Me.grpSyousai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSyousai.Location = New System.Drawing.Point(0, 64)
        Me.grpSyousai.Name = "grpSyousai"
        Me.grpSyousai.Size = New System.Drawing.Size(782, 473)
        Me.grpSyousai.TabIndex = 2
        Me.grpSyousai.TabStop = False
        Me.grpSyousai.Text = "マスタ情報"
        '
        'pnlSyousai
        '
        Me.pnlSyousai.AutoScroll = True
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm3_New)
        Me.pnlSyousai.Controls.Add(Me.txtKaisyuCd3_New)
        Me.pnlSyousai.Controls.Add(Me.cboSimeYmd3_New)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd3_New_Title)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm2_New)
        Me.pnlSyousai.Controls.Add(Me.txtKaisyuCd2_New)
        Me.pnlSyousai.Controls.Add(Me.cboSimeYmd2_New)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd2_New_Title)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuCd3_Old)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm3_Old)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd3_Old)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd3_Old_Title)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuCd2_Old)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm2_Old)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd2_Old)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd2_Old_Title)
        Me.pnlSyousai.Controls.Add(Me.lblHonketKaisyuCd_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuketKaisyuCd_Old)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuCd1_Old)
        Me.pnlSyousai.Controls.Add(Me.lblHonketKaisyuNm_New)
        Me.pnlSyousai.Controls.Add(Me.txtHonketKaisyuCd_New)
        Me.pnlSyousai.Controls.Add(Me.lblChuketKaisyuNm_New)
        Me.pnlSyousai.Controls.Add(Me.txtChuketKaisyuCd_New)
        Me.pnlSyousai.Controls.Add(Me.lblHonketKaisyuNm_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuketKaisyuNm_Old)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm1_Old)
        Me.pnlSyousai.Controls.Add(Me.lblKaisyuNm1_New)
        Me.pnlSyousai.Controls.Add(Me.txtKaisyuCd1_New)
        Me.pnlSyousai.Controls.Add(Me.Label6)
        Me.pnlSyousai.Controls.Add(Me.Label2)
        Me.pnlSyousai.Controls.Add(Me.Label25)
        Me.pnlSyousai.Controls.Add(Me.lblNextDay_Of_OldSimeYmd_Limit)
        Me.pnlSyousai.Controls.Add(Me.Label27)
        Me.pnlSyousai.Controls.Add(Me.Label23)
        Me.pnlSyousai.Controls.Add(Me.lblOldSimeYmd_Limit)
        Me.pnlSyousai.Controls.Add(Me.Label16)
        Me.pnlSyousai.Controls.Add(Me.cboHonketDD_New)
        Me.pnlSyousai.Controls.Add(Me.cboHonketMM_New)
        Me.pnlSyousai.Controls.Add(Me.cboChuketDD_New)
        Me.pnlSyousai.Controls.Add(Me.cboChuketMM_New)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_Hi_New)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_Tuki_New)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_New_Title)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_Hi_New)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_Tuki_New)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_New_Title)
        Me.pnlSyousai.Controls.Add(Me.cboSimeYmd1_New)
        Me.pnlSyousai.Controls.Add(Me.Label9)
        Me.pnlSyousai.Controls.Add(Me.Label14)
        Me.pnlSyousai.Controls.Add(Me.lblSeiqKakuteiYmd)
        Me.pnlSyousai.Controls.Add(Me.lblSeiqKakuteiYmd_Title)
        Me.pnlSyousai.Controls.Add(Me.lblSeiqSimYmd)
        Me.pnlSyousai.Controls.Add(Me.Label11)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_Hi_Old)
        Me.pnlSyousai.Controls.Add(Me.lblHonketDD_Old)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_Tuki_Old)
        Me.pnlSyousai.Controls.Add(Me.lblHonketMM_Old)
        Me.pnlSyousai.Controls.Add(Me.lblHonket_Old_Title)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_Hi_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuketDD_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_Tuki_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuketMM_Old)
        Me.pnlSyousai.Controls.Add(Me.lblChuket_Old_Title)
        Me.pnlSyousai.Controls.Add(Me.lblSimeYmd1_Old)
        Me.pnlSyousai.Controls.Add(Me.Label3)
        Me.pnlSyousai.Controls.Add(Me.lblTargetNm2)
        Me.pnlSyousai.Controls.Add(Me.Label5)
        Me.pnlSyousai.Controls.Add(Me.lblTargetNm1)
        Me.pnlSyousai.Controls.Add(Me.Label1)
        Me.pnlSyousai.Controls.Add(Me.Label4)
        Me.pnlSyousai.Controls.Add(Me.txtNewSimeYmd_1st)
        Me.pnlSyousai.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlSyousai.Controls.Add(Me.Label18)
        Me.pnlSyousai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSyousai.Location = New System.Drawing.Point(3, 16)
        Me.pnlSyousai.Name = "pnlSyousai"
        Me.pnlSyousai.Size = New System.Drawing.Size(776, 454)
        Me.pnlSyousai.TabIndex = 0
        '
        'lblKaisyuNm3_New
        '
        Me.lblKaisyuNm3_New.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm3_New.Location = New System.Drawing.Point(380, 295)
        Me.lblKaisyuNm3_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm3_New.Name = "lblKaisyuNm3_New"
        Me.lblKaisyuNm3_New.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm3_New.TabIndex = 72
        Me.lblKaisyuNm3_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm3_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKaisyuCd3_New
        '
        Me.txtKaisyuCd3_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd3_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd3_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd3_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd3_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd3_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd3_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd3_New.Format = "Aa9#"
        Me.txtKaisyuCd3_New.HighlightText = True
        Me.txtKaisyuCd3_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd3_New.Location = New System.Drawing.Point(320, 295)
        Me.txtKaisyuCd3_New.MaxLength = 4
        Me.txtKaisyuCd3_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKaisyuCd3_New.Name = "txtKaisyuCd3_New"
        Me.txtKaisyuCd3_New.orgInvalidCdClear = True
        Me.txtKaisyuCd3_New.orgLabelNm1 = Nothing
        Me.txtKaisyuCd3_New.orgLabelNm2 = Nothing
        Me.txtKaisyuCd3_New.orgLabelRm = Me.lblKaisyuNm3_New
        Me.txtKaisyuCd3_New.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd3_New.orgNeedValidCheck = True
        Me.txtKaisyuCd3_New.orgNeedZaikoYou = False
        Me.txtKaisyuCd3_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd3_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd3_New.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd3_New.TabIndex = 6
        Me.txtKaisyuCd3_New.Text = "XXXX"
        '
        'cboSimeYmd3_New
        '
        Me.cboSimeYmd3_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd3_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd3_New.DropDown.AllowResize = False
        Me.cboSimeYmd3_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd3_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd3_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd3_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd3_New.ListHeaderPane.Visible = False
        Me.cboSimeYmd3_New.Location = New System.Drawing.Point(180, 295)
        Me.cboSimeYmd3_New.Name = "cboSimeYmd3_New"
        Me.cboSimeYmd3_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd3_New.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd3_New.TabIndex = 5
        '
        'lblSimeYmd3_New_Title
        '
        Me.lblSimeYmd3_New_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd3_New_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd3_New_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd3_New_Title.Location = New System.Drawing.Point(100, 295)
        Me.lblSimeYmd3_New_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd3_New_Title.Name = "lblSimeYmd3_New_Title"
        Me.lblSimeYmd3_New_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSimeYmd3_New_Title.TabIndex = 69
        Me.lblSimeYmd3_New_Title.Text = "締日３"
        Me.lblSimeYmd3_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuNm2_New
        '
        Me.lblKaisyuNm2_New.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm2_New.Location = New System.Drawing.Point(380, 274)
        Me.lblKaisyuNm2_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm2_New.Name = "lblKaisyuNm2_New"
        Me.lblKaisyuNm2_New.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm2_New.TabIndex = 68
        Me.lblKaisyuNm2_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm2_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKaisyuCd2_New
        '
        Me.txtKaisyuCd2_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd2_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd2_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd2_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd2_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd2_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd2_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd2_New.Format = "Aa9#"
        Me.txtKaisyuCd2_New.HighlightText = True
        Me.txtKaisyuCd2_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd2_New.Location = New System.Drawing.Point(320, 274)
        Me.txtKaisyuCd2_New.MaxLength = 4
        Me.txtKaisyuCd2_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKaisyuCd2_New.Name = "txtKaisyuCd2_New"
        Me.txtKaisyuCd2_New.orgInvalidCdClear = True
        Me.txtKaisyuCd2_New.orgLabelNm1 = Nothing
        Me.txtKaisyuCd2_New.orgLabelNm2 = Nothing
        Me.txtKaisyuCd2_New.orgLabelRm = Me.lblKaisyuNm2_New
        Me.txtKaisyuCd2_New.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd2_New.orgNeedValidCheck = True
        Me.txtKaisyuCd2_New.orgNeedZaikoYou = False
        Me.txtKaisyuCd2_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd2_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd2_New.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd2_New.TabIndex = 4
        Me.txtKaisyuCd2_New.Text = "XXXX"
        '
        'cboSimeYmd2_New
        '
        Me.cboSimeYmd2_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd2_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd2_New.DropDown.AllowResize = False
        Me.cboSimeYmd2_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd2_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd2_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd2_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd2_New.ListHeaderPane.Visible = False
        Me.cboSimeYmd2_New.Location = New System.Drawing.Point(180, 274)
        Me.cboSimeYmd2_New.Name = "cboSimeYmd2_New"
        Me.cboSimeYmd2_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd2_New.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd2_New.TabIndex = 3
        '
        'lblSimeYmd2_New_Title
        '
        Me.lblSimeYmd2_New_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd2_New_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd2_New_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd2_New_Title.Location = New System.Drawing.Point(100, 274)
        Me.lblSimeYmd2_New_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd2_New_Title.Name = "lblSimeYmd2_New_Title"
        Me.lblSimeYmd2_New_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSimeYmd2_New_Title.TabIndex = 65
        Me.lblSimeYmd2_New_Title.Text = "締日２"
        Me.lblSimeYmd2_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuCd3_Old
        '
        Me.lblKaisyuCd3_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaisyuCd3_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaisyuCd3_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuCd3_Old.Location = New System.Drawing.Point(320, 106)
        Me.lblKaisyuCd3_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuCd3_Old.Name = "lblKaisyuCd3_Old"
        Me.lblKaisyuCd3_Old.Size = New System.Drawing.Size(40, 19)
        Me.lblKaisyuCd3_Old.TabIndex = 63
        Me.lblKaisyuCd3_Old.Text = "XXXX"
        Me.lblKaisyuCd3_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaisyuNm3_Old
        '
        Me.lblKaisyuNm3_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm3_Old.Location = New System.Drawing.Point(360, 106)
        Me.lblKaisyuNm3_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm3_Old.Name = "lblKaisyuNm3_Old"
        Me.lblKaisyuNm3_Old.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm3_Old.TabIndex = 64
        Me.lblKaisyuNm3_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm3_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSimeYmd3_Old
        '
        Me.lblSimeYmd3_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSimeYmd3_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd3_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd3_Old.Location = New System.Drawing.Point(180, 106)
        Me.lblSimeYmd3_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd3_Old.Name = "lblSimeYmd3_Old"
        Me.lblSimeYmd3_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblSimeYmd3_Old.TabIndex = 62
        Me.lblSimeYmd3_Old.Text = "99"
        Me.lblSimeYmd3_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimeYmd3_Old_Title
        '
        Me.lblSimeYmd3_Old_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd3_Old_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd3_Old_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd3_Old_Title.Location = New System.Drawing.Point(100, 106)
        Me.lblSimeYmd3_Old_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd3_Old_Title.Name = "lblSimeYmd3_Old_Title"
        Me.lblSimeYmd3_Old_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSimeYmd3_Old_Title.TabIndex = 61
        Me.lblSimeYmd3_Old_Title.Text = "締日３"
        Me.lblSimeYmd3_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaisyuCd2_Old
        '
        Me.lblKaisyuCd2_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaisyuCd2_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaisyuCd2_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuCd2_Old.Location = New System.Drawing.Point(320, 85)
        Me.lblKaisyuCd2_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuCd2_Old.Name = "lblKaisyuCd2_Old"
        Me.lblKaisyuCd2_Old.Size = New System.Drawing.Size(40, 19)
        Me.lblKaisyuCd2_Old.TabIndex = 59
        Me.lblKaisyuCd2_Old.Text = "XXXX"
        Me.lblKaisyuCd2_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaisyuNm2_Old
        '
        Me.lblKaisyuNm2_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm2_Old.Location = New System.Drawing.Point(360, 85)
        Me.lblKaisyuNm2_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm2_Old.Name = "lblKaisyuNm2_Old"
        Me.lblKaisyuNm2_Old.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm2_Old.TabIndex = 60
        Me.lblKaisyuNm2_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm2_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSimeYmd2_Old
        '
        Me.lblSimeYmd2_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSimeYmd2_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd2_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd2_Old.Location = New System.Drawing.Point(180, 85)
        Me.lblSimeYmd2_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd2_Old.Name = "lblSimeYmd2_Old"
        Me.lblSimeYmd2_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblSimeYmd2_Old.TabIndex = 58
        Me.lblSimeYmd2_Old.Text = "99"
        Me.lblSimeYmd2_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimeYmd2_Old_Title
        '
        Me.lblSimeYmd2_Old_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd2_Old_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd2_Old_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd2_Old_Title.Location = New System.Drawing.Point(100, 85)
        Me.lblSimeYmd2_Old_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd2_Old_Title.Name = "lblSimeYmd2_Old_Title"
        Me.lblSimeYmd2_Old_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSimeYmd2_Old_Title.TabIndex = 57
        Me.lblSimeYmd2_Old_Title.Text = "締日２"
        Me.lblSimeYmd2_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHonketKaisyuCd_Old
        '
        Me.lblHonketKaisyuCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHonketKaisyuCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHonketKaisyuCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonketKaisyuCd_Old.Location = New System.Drawing.Point(320, 148)
        Me.lblHonketKaisyuCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonketKaisyuCd_Old.Name = "lblHonketKaisyuCd_Old"
        Me.lblHonketKaisyuCd_Old.Size = New System.Drawing.Size(40, 19)
        Me.lblHonketKaisyuCd_Old.TabIndex = 22
        Me.lblHonketKaisyuCd_Old.Text = "XXXX"
        Me.lblHonketKaisyuCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuketKaisyuCd_Old
        '
        Me.lblChuketKaisyuCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblChuketKaisyuCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChuketKaisyuCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuketKaisyuCd_Old.Location = New System.Drawing.Point(320, 127)
        Me.lblChuketKaisyuCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuketKaisyuCd_Old.Name = "lblChuketKaisyuCd_Old"
        Me.lblChuketKaisyuCd_Old.Size = New System.Drawing.Size(40, 19)
        Me.lblChuketKaisyuCd_Old.TabIndex = 15
        Me.lblChuketKaisyuCd_Old.Text = "XXXX"
        Me.lblChuketKaisyuCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaisyuCd1_Old
        '
        Me.lblKaisyuCd1_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaisyuCd1_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaisyuCd1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuCd1_Old.Location = New System.Drawing.Point(320, 64)
        Me.lblKaisyuCd1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuCd1_Old.Name = "lblKaisyuCd1_Old"
        Me.lblKaisyuCd1_Old.Size = New System.Drawing.Size(40, 19)
        Me.lblKaisyuCd1_Old.TabIndex = 8
        Me.lblKaisyuCd1_Old.Text = "XXXX"
        Me.lblKaisyuCd1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHonketKaisyuNm_New
        '
        Me.lblHonketKaisyuNm_New.ForeColor = System.Drawing.Color.Black
        Me.lblHonketKaisyuNm_New.Location = New System.Drawing.Point(380, 337)
        Me.lblHonketKaisyuNm_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonketKaisyuNm_New.Name = "lblHonketKaisyuNm_New"
        Me.lblHonketKaisyuNm_New.Size = New System.Drawing.Size(380, 19)
        Me.lblHonketKaisyuNm_New.TabIndex = 47
        Me.lblHonketKaisyuNm_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHonketKaisyuNm_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHonketKaisyuCd_New
        '
        Me.txtHonketKaisyuCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHonketKaisyuCd_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHonketKaisyuCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHonketKaisyuCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHonketKaisyuCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHonketKaisyuCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHonketKaisyuCd_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHonketKaisyuCd_New.Format = "Aa9#"
        Me.txtHonketKaisyuCd_New.HighlightText = True
        Me.txtHonketKaisyuCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHonketKaisyuCd_New.Location = New System.Drawing.Point(320, 337)
        Me.txtHonketKaisyuCd_New.MaxLength = 4
        Me.txtHonketKaisyuCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHonketKaisyuCd_New.Name = "txtHonketKaisyuCd_New"
        Me.txtHonketKaisyuCd_New.orgInvalidCdClear = True
        Me.txtHonketKaisyuCd_New.orgLabelNm1 = Nothing
        Me.txtHonketKaisyuCd_New.orgLabelNm2 = Nothing
        Me.txtHonketKaisyuCd_New.orgLabelRm = Me.lblHonketKaisyuNm_New
        Me.txtHonketKaisyuCd_New.orgNeedKeyDownSansyo = True
        Me.txtHonketKaisyuCd_New.orgNeedValidCheck = True
        Me.txtHonketKaisyuCd_New.orgNeedZaikoYou = False
        Me.txtHonketKaisyuCd_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHonketKaisyuCd_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtHonketKaisyuCd_New.Size = New System.Drawing.Size(60, 19)
        Me.txtHonketKaisyuCd_New.TabIndex = 12
        Me.txtHonketKaisyuCd_New.Text = "XXXX"
        '
        'lblChuketKaisyuNm_New
        '
        Me.lblChuketKaisyuNm_New.ForeColor = System.Drawing.Color.Black
        Me.lblChuketKaisyuNm_New.Location = New System.Drawing.Point(380, 316)
        Me.lblChuketKaisyuNm_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuketKaisyuNm_New.Name = "lblChuketKaisyuNm_New"
        Me.lblChuketKaisyuNm_New.Size = New System.Drawing.Size(380, 19)
        Me.lblChuketKaisyuNm_New.TabIndex = 40
        Me.lblChuketKaisyuNm_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChuketKaisyuNm_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtChuketKaisyuCd_New
        '
        Me.txtChuketKaisyuCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChuketKaisyuCd_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtChuketKaisyuCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtChuketKaisyuCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChuketKaisyuCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtChuketKaisyuCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChuketKaisyuCd_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtChuketKaisyuCd_New.Format = "Aa9#"
        Me.txtChuketKaisyuCd_New.HighlightText = True
        Me.txtChuketKaisyuCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChuketKaisyuCd_New.Location = New System.Drawing.Point(320, 316)
        Me.txtChuketKaisyuCd_New.MaxLength = 4
        Me.txtChuketKaisyuCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtChuketKaisyuCd_New.Name = "txtChuketKaisyuCd_New"
        Me.txtChuketKaisyuCd_New.orgInvalidCdClear = True
        Me.txtChuketKaisyuCd_New.orgLabelNm1 = Nothing
        Me.txtChuketKaisyuCd_New.orgLabelNm2 = Nothing
        Me.txtChuketKaisyuCd_New.orgLabelRm = Me.lblChuketKaisyuNm_New
        Me.txtChuketKaisyuCd_New.orgNeedKeyDownSansyo = True
        Me.txtChuketKaisyuCd_New.orgNeedValidCheck = True
        Me.txtChuketKaisyuCd_New.orgNeedZaikoYou = False
        Me.txtChuketKaisyuCd_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtChuketKaisyuCd_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtChuketKaisyuCd_New.Size = New System.Drawing.Size(60, 19)
        Me.txtChuketKaisyuCd_New.TabIndex = 9
        Me.txtChuketKaisyuCd_New.Text = "XXXX"
        '
        'lblHonketKaisyuNm_Old
        '
        Me.lblHonketKaisyuNm_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonketKaisyuNm_Old.Location = New System.Drawing.Point(360, 148)
        Me.lblHonketKaisyuNm_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonketKaisyuNm_Old.Name = "lblHonketKaisyuNm_Old"
        Me.lblHonketKaisyuNm_Old.Size = New System.Drawing.Size(380, 19)
        Me.lblHonketKaisyuNm_Old.TabIndex = 23
        Me.lblHonketKaisyuNm_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHonketKaisyuNm_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuketKaisyuNm_Old
        '
        Me.lblChuketKaisyuNm_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuketKaisyuNm_Old.Location = New System.Drawing.Point(360, 127)
        Me.lblChuketKaisyuNm_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuketKaisyuNm_Old.Name = "lblChuketKaisyuNm_Old"
        Me.lblChuketKaisyuNm_Old.Size = New System.Drawing.Size(380, 19)
        Me.lblChuketKaisyuNm_Old.TabIndex = 16
        Me.lblChuketKaisyuNm_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChuketKaisyuNm_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaisyuNm1_Old
        '
        Me.lblKaisyuNm1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm1_Old.Location = New System.Drawing.Point(360, 64)
        Me.lblKaisyuNm1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm1_Old.Name = "lblKaisyuNm1_Old"
        Me.lblKaisyuNm1_Old.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm1_Old.TabIndex = 9
        Me.lblKaisyuNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaisyuNm1_New
        '
        Me.lblKaisyuNm1_New.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuNm1_New.Location = New System.Drawing.Point(380, 253)
        Me.lblKaisyuNm1_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuNm1_New.Name = "lblKaisyuNm1_New"
        Me.lblKaisyuNm1_New.Size = New System.Drawing.Size(380, 19)
        Me.lblKaisyuNm1_New.TabIndex = 33
        Me.lblKaisyuNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKaisyuNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKaisyuCd1_New
        '
        Me.txtKaisyuCd1_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd1_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd1_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd1_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd1_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd1_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd1_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd1_New.Format = "Aa9#"
        Me.txtKaisyuCd1_New.HighlightText = True
        Me.txtKaisyuCd1_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd1_New.Location = New System.Drawing.Point(320, 253)
        Me.txtKaisyuCd1_New.MaxLength = 4
        Me.txtKaisyuCd1_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtKaisyuCd1_New.Name = "txtKaisyuCd1_New"
        Me.txtKaisyuCd1_New.orgInvalidCdClear = True
        Me.txtKaisyuCd1_New.orgLabelNm1 = Nothing
        Me.txtKaisyuCd1_New.orgLabelNm2 = Nothing
        Me.txtKaisyuCd1_New.orgLabelRm = Me.lblKaisyuNm1_New
        Me.txtKaisyuCd1_New.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd1_New.orgNeedValidCheck = True
        Me.txtKaisyuCd1_New.orgNeedZaikoYou = False
        Me.txtKaisyuCd1_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd1_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1_New.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd1_New.TabIndex = 2
        Me.txtKaisyuCd1_New.Text = "XXXX"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(320, 43)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 19)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "回収方法"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(320, 232)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 19)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "回収方法"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(280, 421)
        Me.Label25.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(410, 19)
        Me.Label25.TabIndex = 56
        Me.Label25.Text = "以降の一括税伝票、回収予定データはすべてクリアされます。"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNextDay_Of_OldSimeYmd_Limit
        '
        Me.lblNextDay_Of_OldSimeYmd_Limit.ForeColor = System.Drawing.Color.Black
        Me.lblNextDay_Of_OldSimeYmd_Limit.Location = New System.Drawing.Point(200, 421)
        Me.lblNextDay_Of_OldSimeYmd_Limit.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNextDay_Of_OldSimeYmd_Limit.Name = "lblNextDay_Of_OldSimeYmd_Limit"
        Me.lblNextDay_Of_OldSimeYmd_Limit.Size = New System.Drawing.Size(80, 19)
        Me.lblNextDay_Of_OldSimeYmd_Limit.TabIndex = 55
        Me.lblNextDay_Of_OldSimeYmd_Limit.Text = "9999/99/99"
        Me.lblNextDay_Of_OldSimeYmd_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(120, 421)
        Me.Label27.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 19)
        Me.Label27.TabIndex = 54
        Me.Label27.Text = "当変更では"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(280, 400)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(240, 19)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "締日以前の伝票は更新されません。"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOldSimeYmd_Limit
        '
        Me.lblOldSimeYmd_Limit.ForeColor = System.Drawing.Color.Blue
        Me.lblOldSimeYmd_Limit.Location = New System.Drawing.Point(200, 400)
        Me.lblOldSimeYmd_Limit.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblOldSimeYmd_Limit.Name = "lblOldSimeYmd_Limit"
        Me.lblOldSimeYmd_Limit.Size = New System.Drawing.Size(80, 19)
        Me.lblOldSimeYmd_Limit.TabIndex = 52
        Me.lblOldSimeYmd_Limit.Text = "9999/99/99"
        Me.lblOldSimeYmd_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(215, 379)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 19)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "を変更後の初回締日とする"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHonketDD_New
        '
        Me.cboHonketDD_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHonketDD_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHonketDD_New.DropDown.AllowResize = False
        Me.cboHonketDD_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketDD_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHonketDD_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHonketDD_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHonketDD_New.ListHeaderPane.Visible = False
        Me.cboHonketDD_New.Location = New System.Drawing.Point(245, 337)
        Me.cboHonketDD_New.Name = "cboHonketDD_New"
        Me.cboHonketDD_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketDD_New.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketDD_New.TabIndex = 11
        '
        'cboHonketMM_New
        '
        Me.cboHonketMM_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHonketMM_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHonketMM_New.DropDown.AllowResize = False
        Me.cboHonketMM_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketMM_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHonketMM_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboHonketMM_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHonketMM_New.ListHeaderPane.Visible = False
        Me.cboHonketMM_New.Location = New System.Drawing.Point(180, 337)
        Me.cboHonketMM_New.Name = "cboHonketMM_New"
        Me.cboHonketMM_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHonketMM_New.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketMM_New.TabIndex = 10
        '
        'cboChuketDD_New
        '
        Me.cboChuketDD_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboChuketDD_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboChuketDD_New.DropDown.AllowResize = False
        Me.cboChuketDD_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketDD_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboChuketDD_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChuketDD_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboChuketDD_New.ListHeaderPane.Visible = False
        Me.cboChuketDD_New.Location = New System.Drawing.Point(245, 316)
        Me.cboChuketDD_New.Name = "cboChuketDD_New"
        Me.cboChuketDD_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketDD_New.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketDD_New.TabIndex = 8
        '
        'cboChuketMM_New
        '
        Me.cboChuketMM_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboChuketMM_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboChuketMM_New.DropDown.AllowResize = False
        Me.cboChuketMM_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketMM_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboChuketMM_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChuketMM_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboChuketMM_New.ListHeaderPane.Visible = False
        Me.cboChuketMM_New.Location = New System.Drawing.Point(180, 316)
        Me.cboChuketMM_New.Name = "cboChuketMM_New"
        Me.cboChuketMM_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboChuketMM_New.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketMM_New.TabIndex = 7
        '
        'lblHonket_Hi_New
        '
        Me.lblHonket_Hi_New.BackColor = System.Drawing.Color.Transparent
        Me.lblHonket_Hi_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_Hi_New.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_Hi_New.Location = New System.Drawing.Point(290, 337)
        Me.lblHonket_Hi_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_Hi_New.Name = "lblHonket_Hi_New"
        Me.lblHonket_Hi_New.Size = New System.Drawing.Size(20, 19)
        Me.lblHonket_Hi_New.TabIndex = 45
        Me.lblHonket_Hi_New.Text = "日"
        Me.lblHonket_Hi_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHonket_Tuki_New
        '
        Me.lblHonket_Tuki_New.BackColor = System.Drawing.Color.Transparent
        Me.lblHonket_Tuki_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_Tuki_New.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_Tuki_New.Location = New System.Drawing.Point(225, 337)
        Me.lblHonket_Tuki_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_Tuki_New.Name = "lblHonket_Tuki_New"
        Me.lblHonket_Tuki_New.Size = New System.Drawing.Size(20, 19)
        Me.lblHonket_Tuki_New.TabIndex = 43
        Me.lblHonket_Tuki_New.Text = "月"
        Me.lblHonket_Tuki_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHonket_New_Title
        '
        Me.lblHonket_New_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHonket_New_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_New_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_New_Title.Location = New System.Drawing.Point(100, 337)
        Me.lblHonket_New_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_New_Title.Name = "lblHonket_New_Title"
        Me.lblHonket_New_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblHonket_New_Title.TabIndex = 41
        Me.lblHonket_New_Title.Text = "本決算"
        Me.lblHonket_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChuket_Hi_New
        '
        Me.lblChuket_Hi_New.BackColor = System.Drawing.Color.Transparent
        Me.lblChuket_Hi_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_Hi_New.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_Hi_New.Location = New System.Drawing.Point(290, 316)
        Me.lblChuket_Hi_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_Hi_New.Name = "lblChuket_Hi_New"
        Me.lblChuket_Hi_New.Size = New System.Drawing.Size(20, 19)
        Me.lblChuket_Hi_New.TabIndex = 38
        Me.lblChuket_Hi_New.Text = "日"
        Me.lblChuket_Hi_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuket_Tuki_New
        '
        Me.lblChuket_Tuki_New.BackColor = System.Drawing.Color.Transparent
        Me.lblChuket_Tuki_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_Tuki_New.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_Tuki_New.Location = New System.Drawing.Point(225, 316)
        Me.lblChuket_Tuki_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_Tuki_New.Name = "lblChuket_Tuki_New"
        Me.lblChuket_Tuki_New.Size = New System.Drawing.Size(20, 19)
        Me.lblChuket_Tuki_New.TabIndex = 36
        Me.lblChuket_Tuki_New.Text = "月"
        Me.lblChuket_Tuki_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuket_New_Title
        '
        Me.lblChuket_New_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChuket_New_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_New_Title.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_New_Title.Location = New System.Drawing.Point(100, 316)
        Me.lblChuket_New_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_New_Title.Name = "lblChuket_New_Title"
        Me.lblChuket_New_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblChuket_New_Title.TabIndex = 34
        Me.lblChuket_New_Title.Text = "中間決算"
        Me.lblChuket_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSimeYmd1_New
        '
        Me.cboSimeYmd1_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd1_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd1_New.DropDown.AllowResize = False
        Me.cboSimeYmd1_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd1_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd1_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd1_New.ListHeaderPane.Visible = False
        Me.cboSimeYmd1_New.Location = New System.Drawing.Point(180, 253)
        Me.cboSimeYmd1_New.Name = "cboSimeYmd1_New"
        Me.cboSimeYmd1_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd1_New.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd1_New.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(100, 253)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "締日１"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(0, 253)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 19)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "変更後情報"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeiqKakuteiYmd
        '
        Me.lblSeiqKakuteiYmd.ForeColor = System.Drawing.Color.Red
        Me.lblSeiqKakuteiYmd.Location = New System.Drawing.Point(420, 190)
        Me.lblSeiqKakuteiYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeiqKakuteiYmd.Name = "lblSeiqKakuteiYmd"
        Me.lblSeiqKakuteiYmd.Size = New System.Drawing.Size(80, 19)
        Me.lblSeiqKakuteiYmd.TabIndex = 27
        Me.lblSeiqKakuteiYmd.Text = "9999/99/99"
        Me.lblSeiqKakuteiYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeiqKakuteiYmd_Title
        '
        Me.lblSeiqKakuteiYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSeiqKakuteiYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeiqKakuteiYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSeiqKakuteiYmd_Title.Location = New System.Drawing.Point(320, 190)
        Me.lblSeiqKakuteiYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeiqKakuteiYmd_Title.Name = "lblSeiqKakuteiYmd_Title"
        Me.lblSeiqKakuteiYmd_Title.Size = New System.Drawing.Size(100, 19)
        Me.lblSeiqKakuteiYmd_Title.TabIndex = 26
        Me.lblSeiqKakuteiYmd_Title.Text = "最終請求確定"
        Me.lblSeiqKakuteiYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeiqSimYmd
        '
        Me.lblSeiqSimYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSeiqSimYmd.Location = New System.Drawing.Point(180, 190)
        Me.lblSeiqSimYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeiqSimYmd.Name = "lblSeiqSimYmd"
        Me.lblSeiqSimYmd.Size = New System.Drawing.Size(80, 19)
        Me.lblSeiqSimYmd.TabIndex = 25
        Me.lblSeiqSimYmd.Text = "9999/99/99"
        Me.lblSeiqSimYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(100, 190)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 19)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "最終締切日"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHonket_Hi_Old
        '
        Me.lblHonket_Hi_Old.BackColor = System.Drawing.Color.Transparent
        Me.lblHonket_Hi_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_Hi_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_Hi_Old.Location = New System.Drawing.Point(260, 148)
        Me.lblHonket_Hi_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_Hi_Old.Name = "lblHonket_Hi_Old"
        Me.lblHonket_Hi_Old.Size = New System.Drawing.Size(20, 19)
        Me.lblHonket_Hi_Old.TabIndex = 21
        Me.lblHonket_Hi_Old.Text = "日"
        Me.lblHonket_Hi_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHonketDD_Old
        '
        Me.lblHonketDD_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHonketDD_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHonketDD_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonketDD_Old.Location = New System.Drawing.Point(230, 148)
        Me.lblHonketDD_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonketDD_Old.Name = "lblHonketDD_Old"
        Me.lblHonketDD_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblHonketDD_Old.TabIndex = 20
        Me.lblHonketDD_Old.Text = "99"
        Me.lblHonketDD_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHonket_Tuki_Old
        '
        Me.lblHonket_Tuki_Old.BackColor = System.Drawing.Color.Transparent
        Me.lblHonket_Tuki_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_Tuki_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_Tuki_Old.Location = New System.Drawing.Point(210, 148)
        Me.lblHonket_Tuki_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_Tuki_Old.Name = "lblHonket_Tuki_Old"
        Me.lblHonket_Tuki_Old.Size = New System.Drawing.Size(20, 19)
        Me.lblHonket_Tuki_Old.TabIndex = 19
        Me.lblHonket_Tuki_Old.Text = "月"
        Me.lblHonket_Tuki_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHonketMM_Old
        '
        Me.lblHonketMM_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHonketMM_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHonketMM_Old.ForeColor = System.Drawing.Color.Black
        Me.lblHonketMM_Old.Location = New System.Drawing.Point(180, 148)
        Me.lblHonketMM_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonketMM_Old.Name = "lblHonketMM_Old"
        Me.lblHonketMM_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblHonketMM_Old.TabIndex = 18
        Me.lblHonketMM_Old.Text = "99"
        Me.lblHonketMM_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHonket_Old_Title
        '
        Me.lblHonket_Old_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHonket_Old_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHonket_Old_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHonket_Old_Title.Location = New System.Drawing.Point(100, 148)
        Me.lblHonket_Old_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHonket_Old_Title.Name = "lblHonket_Old_Title"
        Me.lblHonket_Old_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblHonket_Old_Title.TabIndex = 17
        Me.lblHonket_Old_Title.Text = "本決算"
        Me.lblHonket_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChuket_Hi_Old
        '
        Me.lblChuket_Hi_Old.BackColor = System.Drawing.Color.Transparent
        Me.lblChuket_Hi_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_Hi_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_Hi_Old.Location = New System.Drawing.Point(260, 127)
        Me.lblChuket_Hi_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_Hi_Old.Name = "lblChuket_Hi_Old"
        Me.lblChuket_Hi_Old.Size = New System.Drawing.Size(20, 19)
        Me.lblChuket_Hi_Old.TabIndex = 14
        Me.lblChuket_Hi_Old.Text = "日"
        Me.lblChuket_Hi_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuketDD_Old
        '
        Me.lblChuketDD_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblChuketDD_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChuketDD_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuketDD_Old.Location = New System.Drawing.Point(230, 127)
        Me.lblChuketDD_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuketDD_Old.Name = "lblChuketDD_Old"
        Me.lblChuketDD_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblChuketDD_Old.TabIndex = 13
        Me.lblChuketDD_Old.Text = "99"
        Me.lblChuketDD_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChuket_Tuki_Old
        '
        Me.lblChuket_Tuki_Old.BackColor = System.Drawing.Color.Transparent
        Me.lblChuket_Tuki_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_Tuki_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_Tuki_Old.Location = New System.Drawing.Point(210, 127)
        Me.lblChuket_Tuki_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_Tuki_Old.Name = "lblChuket_Tuki_Old"
        Me.lblChuket_Tuki_Old.Size = New System.Drawing.Size(20, 19)
        Me.lblChuket_Tuki_Old.TabIndex = 12
        Me.lblChuket_Tuki_Old.Text = "月"
        Me.lblChuket_Tuki_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChuketMM_Old
        '
        Me.lblChuketMM_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblChuketMM_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChuketMM_Old.ForeColor = System.Drawing.Color.Black
        Me.lblChuketMM_Old.Location = New System.Drawing.Point(180, 127)
        Me.lblChuketMM_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuketMM_Old.Name = "lblChuketMM_Old"
        Me.lblChuketMM_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblChuketMM_Old.TabIndex = 11
        Me.lblChuketMM_Old.Text = "99"
        Me.lblChuketMM_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChuket_Old_Title
        '
        Me.lblChuket_Old_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChuket_Old_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChuket_Old_Title.ForeColor = System.Drawing.Color.Black
        Me.lblChuket_Old_Title.Location = New System.Drawing.Point(100, 127)
        Me.lblChuket_Old_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChuket_Old_Title.Name = "lblChuket_Old_Title"
        Me.lblChuket_Old_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblChuket_Old_Title.TabIndex = 10
        Me.lblChuket_Old_Title.Text = "中間決算"
        Me.lblChuket_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimeYmd1_Old
        '
        Me.lblSimeYmd1_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSimeYmd1_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd1_Old.Location = New System.Drawing.Point(180, 64)
        Me.lblSimeYmd1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd1_Old.Name = "lblSimeYmd1_Old"
        Me.lblSimeYmd1_Old.Size = New System.Drawing.Size(30, 19)
        Me.lblSimeYmd1_Old.TabIndex = 7
        Me.lblSimeYmd1_Old.Text = "99"
        Me.lblSimeYmd1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(100, 64)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "締日１"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTargetNm2
        '
        Me.lblTargetNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTargetNm2.Location = New System.Drawing.Point(180, 22)
        Me.lblTargetNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTargetNm2.Name = "lblTargetNm2"
        Me.lblTargetNm2.Size = New System.Drawing.Size(580, 19)
        Me.lblTargetNm2.TabIndex = 4
        Me.lblTargetNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTargetNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(100, 22)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "名称２"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTargetNm1
        '
        Me.lblTargetNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTargetNm1.Location = New System.Drawing.Point(180, 1)
        Me.lblTargetNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTargetNm1.Name = "lblTargetNm1"
        Me.lblTargetNm1.Size = New System.Drawing.Size(580, 19)
        Me.lblTargetNm1.TabIndex = 2
        Me.lblTargetNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTargetNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(100, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "名称１"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(0, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "変更前情報"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNewSimeYmd_1st
        '
        Me.txtNewSimeYmd_1st.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNewSimeYmd_1st.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewSimeYmd_1st.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNewSimeYmd_1st.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNewSimeYmd_1st.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNewSimeYmd_1st.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtNewSimeYmd_1st.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNewSimeYmd_1st.Location = New System.Drawing.Point(120, 379)
        Me.txtNewSimeYmd_1st.Name = "txtNewSimeYmd_1st"
        Me.txtNewSimeYmd_1st.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Invalid
        Me.txtNewSimeYmd_1st.orgMaxValue = "9999/12/31"
        Me.txtNewSimeYmd_1st.orgMinValue = "0001/01/01"
        Me.txtNewSimeYmd_1st.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNewSimeYmd_1st.Size = New System.Drawing.Size(95, 19)
        Me.txtNewSimeYmd_1st.TabIndex = 13
        Me.txtNewSimeYmd_1st.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 379)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(120, 19)
        Me.lblDenYmd_Title.TabIndex = 48
        Me.lblDenYmd_Title.Text = "変更後初回締日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(120, 400)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 19)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "当変更では"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 573)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(784, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(784, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(400, 22)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "締切"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimeTypeNm
        '
        Me.lblSimeTypeNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSimeTypeNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeTypeNm.ForeColor = System.Drawing.Color.Black
        Me.lblSimeTypeNm.Location = New System.Drawing.Point(470, 22)
        Me.lblSimeTypeNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeTypeNm.Name = "lblSimeTypeNm"
        Me.lblSimeTypeNm.Size = New System.Drawing.Size(70, 19)
        Me.lblSimeTypeNm.TabIndex = 9
        Me.lblSimeTypeNm.Text = "ＫＫＫＫ"
        Me.lblSimeTypeNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_F71_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 642)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "FRM_F71_001"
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
        Me.pnlMstType.ResumeLayout(False)
        Me.pnlMstType.PerformLayout()
        CType(Me.txtTargetCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSyousai.ResumeLayout(False)
        Me.pnlSyousai.ResumeLayout(False)
        CType(Me.txtKaisyuCd3_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd3_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd2_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd2_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHonketKaisyuCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChuketKaisyuCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketDD_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketMM_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketDD_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketMM_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewSimeYmd_1st, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
