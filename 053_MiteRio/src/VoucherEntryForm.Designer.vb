Partial Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VoucherEntryForm))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.grpKmk = New System.Windows.Forms.GroupBox
        Me.pnlKmk = New System.Windows.Forms.Panel
        Me.chkKasiZeiZero = New MiteRio.Ctl_ColorCheck
        Me.chkKariZeiZero = New MiteRio.Ctl_ColorCheck
        Me.lblKasiBunKmk_SubTitle2 = New System.Windows.Forms.Label
        Me.lblKasiBunKmk_SubTitle1 = New System.Windows.Forms.Label
        Me.lblKariBunKmk_SubTitle2 = New System.Windows.Forms.Label
        Me.lblKariBunKmk_SubTitle1 = New System.Windows.Forms.Label
        Me.txtKasiBunKmk2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariBunKmk2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiBunKmk1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKasiBunFl = New MiteRio.Ctl_ColorCheck
        Me.lblKasiBunKmk_Title = New System.Windows.Forms.Label
        Me.txtKariBunKmk1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKariBunFl = New MiteRio.Ctl_ColorCheck
        Me.lblKariBunKmk_Title = New System.Windows.Forms.Label
        Me.cboTyousei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label31 = New System.Windows.Forms.Label
        Me.cboFusen2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label30 = New System.Windows.Forms.Label
        Me.cboFusen1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSeiseimoto = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.cboToriType = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtKijitu = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtKasiZei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiGak = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiZeiKbn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKasiBmn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKasiBmnFl = New MiteRio.Ctl_ColorCheck
        Me.CreditAuxiliaryText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKasiHjoFl = New MiteRio.Ctl_ColorCheck
        Me.CreditAccountCode = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblKasiHjo_Title = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBangou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DescriptionText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariZei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariGak = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariZeiKbn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKariBmn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKariBmnFl = New MiteRio.Ctl_ColorCheck
        Me.DebitAuxiliaryText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKariHjoFl = New MiteRio.Ctl_ColorCheck
        Me.DebitAccountCode = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenpyoYmd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKessan = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenpyoNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSikibetuFl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblKariHjo_Title = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.grpDenku = New System.Windows.Forms.GroupBox
        Me.pnlDenku = New System.Windows.Forms.Panel
        Me.lblDenkuRm = New System.Windows.Forms.Label
        Me.lblGenkakeFl = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblDenBnrNm = New System.Windows.Forms.Label
        Me.lblDenkuCd = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.grpTenkiKbn = New System.Windows.Forms.GroupBox
        Me.pnlTenkiKbn = New System.Windows.Forms.Panel
        Me.lblTenkiKbn = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblBmnSiyo = New System.Windows.Forms.Label
        Me.lblKaikeiSoftNm = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKmk.SuspendLayout()
        Me.pnlKmk.SuspendLayout()
        CType(Me.txtKasiBunKmk2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBunKmk2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiBunKmk1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBunKmk1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyousei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFusen2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFusen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSeiseimoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboToriType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKijitu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiZei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiGak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiZeiKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiBmn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreditAuxiliaryText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CreditAccountCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBangou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DescriptionText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariZei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariGak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariZeiKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBmn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DebitAuxiliaryText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DebitAccountCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenpyoYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKessan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenpyoNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSikibetuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDenku.SuspendLayout()
        Me.pnlDenku.SuspendLayout()
        Me.grpTenkiKbn.SuspendLayout()
        Me.pnlTenkiKbn.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 489)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(744, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(499, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(623, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(744, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(640, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKmk)
        Me.pnl1.Controls.Add(Me.grpDenku)
        Me.pnl1.Controls.Add(Me.grpTenkiKbn)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(744, 440)
        Me.pnl1.TabIndex = 1
        '
        'grpKmk
        '
        Me.grpKmk.Controls.Add(Me.pnlKmk)
        Me.grpKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKmk.Location = New System.Drawing.Point(0, 86)
        Me.grpKmk.Name = "grpKmk"
        Me.grpKmk.Size = New System.Drawing.Size(744, 354)
        Me.grpKmk.TabIndex = 4
        Me.grpKmk.TabStop = False
        Me.grpKmk.Text = "科目設定"
        '
        'pnlKmk
        '
        Me.pnlKmk.Controls.Add(Me.chkKasiZeiZero)
        Me.pnlKmk.Controls.Add(Me.chkKariZeiZero)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_SubTitle2)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_SubTitle1)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_SubTitle2)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_SubTitle1)
        Me.pnlKmk.Controls.Add(Me.txtKasiBunKmk2)
        Me.pnlKmk.Controls.Add(Me.txtKariBunKmk2)
        Me.pnlKmk.Controls.Add(Me.txtKasiBunKmk1)
        Me.pnlKmk.Controls.Add(Me.chkKasiBunFl)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_Title)
        Me.pnlKmk.Controls.Add(Me.txtKariBunKmk1)
        Me.pnlKmk.Controls.Add(Me.chkKariBunFl)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_Title)
        Me.pnlKmk.Controls.Add(Me.cboTyousei)
        Me.pnlKmk.Controls.Add(Me.Label31)
        Me.pnlKmk.Controls.Add(Me.cboFusen2)
        Me.pnlKmk.Controls.Add(Me.Label30)
        Me.pnlKmk.Controls.Add(Me.cboFusen1)
        Me.pnlKmk.Controls.Add(Me.cboSeiseimoto)
        Me.pnlKmk.Controls.Add(Me.Label29)
        Me.pnlKmk.Controls.Add(Me.cboToriType)
        Me.pnlKmk.Controls.Add(Me.Label28)
        Me.pnlKmk.Controls.Add(Me.txtKijitu)
        Me.pnlKmk.Controls.Add(Me.Label27)
        Me.pnlKmk.Controls.Add(Me.txtKasiZei)
        Me.pnlKmk.Controls.Add(Me.txtKasiGak)
        Me.pnlKmk.Controls.Add(Me.txtKasiZeiKbn)
        Me.pnlKmk.Controls.Add(Me.txtKasiBmn)
        Me.pnlKmk.Controls.Add(Me.chkKasiBmnFl)
        Me.pnlKmk.Controls.Add(Me.CreditAuxiliaryText)
        Me.pnlKmk.Controls.Add(Me.chkKasiHjoFl)
        Me.pnlKmk.Controls.Add(Me.CreditAccountCode)
        Me.pnlKmk.Controls.Add(Me.Label21)
        Me.pnlKmk.Controls.Add(Me.Label22)
        Me.pnlKmk.Controls.Add(Me.Label23)
        Me.pnlKmk.Controls.Add(Me.Label24)
        Me.pnlKmk.Controls.Add(Me.lblKasiHjo_Title)
        Me.pnlKmk.Controls.Add(Me.Label26)
        Me.pnlKmk.Controls.Add(Me.txtMemo)
        Me.pnlKmk.Controls.Add(Me.txtBangou)
        Me.pnlKmk.Controls.Add(Me.DescriptionText)
        Me.pnlKmk.Controls.Add(Me.txtKariZei)
        Me.pnlKmk.Controls.Add(Me.txtKariGak)
        Me.pnlKmk.Controls.Add(Me.txtKariZeiKbn)
        Me.pnlKmk.Controls.Add(Me.txtKariBmn)
        Me.pnlKmk.Controls.Add(Me.chkKariBmnFl)
        Me.pnlKmk.Controls.Add(Me.DebitAuxiliaryText)
        Me.pnlKmk.Controls.Add(Me.chkKariHjoFl)
        Me.pnlKmk.Controls.Add(Me.DebitAccountCode)
        Me.pnlKmk.Controls.Add(Me.txtDenpyoYmd)
        Me.pnlKmk.Controls.Add(Me.txtKessan)
        Me.pnlKmk.Controls.Add(Me.txtDenpyoNo)
        Me.pnlKmk.Controls.Add(Me.txtSikibetuFl)
        Me.pnlKmk.Controls.Add(Me.Label20)
        Me.pnlKmk.Controls.Add(Me.Label19)
        Me.pnlKmk.Controls.Add(Me.Label18)
        Me.pnlKmk.Controls.Add(Me.Label17)
        Me.pnlKmk.Controls.Add(Me.Label16)
        Me.pnlKmk.Controls.Add(Me.Label15)
        Me.pnlKmk.Controls.Add(Me.Label14)
        Me.pnlKmk.Controls.Add(Me.Label13)
        Me.pnlKmk.Controls.Add(Me.lblKariHjo_Title)
        Me.pnlKmk.Controls.Add(Me.Label7)
        Me.pnlKmk.Controls.Add(Me.Label4)
        Me.pnlKmk.Controls.Add(Me.Label6)
        Me.pnlKmk.Controls.Add(Me.Label11)
        Me.pnlKmk.Controls.Add(Me.Label12)
        Me.pnlKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKmk.Location = New System.Drawing.Point(3, 16)
        Me.pnlKmk.Name = "pnlKmk"
        Me.pnlKmk.Size = New System.Drawing.Size(738, 335)
        Me.pnlKmk.TabIndex = 1
        '
        'chkKasiZeiZero
        '
        Me.chkKasiZeiZero.AutoSize = True
        Me.chkKasiZeiZero.Location = New System.Drawing.Point(536, 198)
        Me.chkKasiZeiZero.Name = "chkKasiZeiZero"
        Me.chkKasiZeiZero.Size = New System.Drawing.Size(152, 17)
        Me.chkKasiZeiZero.TabIndex = 48
        Me.chkKasiZeiZero.Text = "消費税を設定しない"
        Me.chkKasiZeiZero.UseVisualStyleBackColor = True
        '
        'chkKariZeiZero
        '
        Me.chkKariZeiZero.AutoSize = True
        Me.chkKariZeiZero.Location = New System.Drawing.Point(166, 197)
        Me.chkKariZeiZero.Name = "chkKariZeiZero"
        Me.chkKariZeiZero.Size = New System.Drawing.Size(152, 17)
        Me.chkKariZeiZero.TabIndex = 46
        Me.chkKariZeiZero.Text = "消費税を設定しない"
        Me.chkKariZeiZero.UseVisualStyleBackColor = True
        '
        'lblKasiBunKmk_SubTitle2
        '
        Me.lblKasiBunKmk_SubTitle2.AutoSize = True
        Me.lblKasiBunKmk_SubTitle2.Location = New System.Drawing.Point(685, 102)
        Me.lblKasiBunKmk_SubTitle2.Name = "lblKasiBunKmk_SubTitle2"
        Me.lblKasiBunKmk_SubTitle2.Size = New System.Drawing.Size(21, 13)
        Me.lblKasiBunKmk_SubTitle2.TabIndex = 29
        Me.lblKasiBunKmk_SubTitle2.Text = "普"
        '
        'lblKasiBunKmk_SubTitle1
        '
        Me.lblKasiBunKmk_SubTitle1.AutoSize = True
        Me.lblKasiBunKmk_SubTitle1.Location = New System.Drawing.Point(685, 76)
        Me.lblKasiBunKmk_SubTitle1.Name = "lblKasiBunKmk_SubTitle1"
        Me.lblKasiBunKmk_SubTitle1.Size = New System.Drawing.Size(21, 13)
        Me.lblKasiBunKmk_SubTitle1.TabIndex = 27
        Me.lblKasiBunKmk_SubTitle1.Text = "当"
        '
        'lblKariBunKmk_SubTitle2
        '
        Me.lblKariBunKmk_SubTitle2.AutoSize = True
        Me.lblKariBunKmk_SubTitle2.Location = New System.Drawing.Point(316, 102)
        Me.lblKariBunKmk_SubTitle2.Name = "lblKariBunKmk_SubTitle2"
        Me.lblKariBunKmk_SubTitle2.Size = New System.Drawing.Size(21, 13)
        Me.lblKariBunKmk_SubTitle2.TabIndex = 23
        Me.lblKariBunKmk_SubTitle2.Text = "普"
        '
        'lblKariBunKmk_SubTitle1
        '
        Me.lblKariBunKmk_SubTitle1.AutoSize = True
        Me.lblKariBunKmk_SubTitle1.Location = New System.Drawing.Point(316, 76)
        Me.lblKariBunKmk_SubTitle1.Name = "lblKariBunKmk_SubTitle1"
        Me.lblKariBunKmk_SubTitle1.Size = New System.Drawing.Size(21, 13)
        Me.lblKariBunKmk_SubTitle1.TabIndex = 21
        Me.lblKariBunKmk_SubTitle1.Text = "当"
        '
        'txtKasiBunKmk2
        '
        Me.txtKasiBunKmk2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBunKmk2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiBunKmk2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiBunKmk2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiBunKmk2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBunKmk2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBunKmk2.DropDown.AllowDrop = False
        Me.txtKasiBunKmk2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBunKmk2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiBunKmk2.HighlightText = True
        Me.txtKasiBunKmk2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiBunKmk2.Location = New System.Drawing.Point(480, 99)
        Me.txtKasiBunKmk2.MaxLength = 24
        Me.txtKasiBunKmk2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBunKmk2.Name = "txtKasiBunKmk2"
        Me.txtKasiBunKmk2.Size = New System.Drawing.Size(195, 19)
        Me.txtKasiBunKmk2.TabIndex = 28
        Me.txtKasiBunKmk2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'txtKariBunKmk2
        '
        Me.txtKariBunKmk2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBunKmk2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariBunKmk2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariBunKmk2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariBunKmk2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBunKmk2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBunKmk2.DropDown.AllowDrop = False
        Me.txtKariBunKmk2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBunKmk2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariBunKmk2.HighlightText = True
        Me.txtKariBunKmk2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariBunKmk2.Location = New System.Drawing.Point(110, 99)
        Me.txtKariBunKmk2.MaxLength = 24
        Me.txtKariBunKmk2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBunKmk2.Name = "txtKariBunKmk2"
        Me.txtKariBunKmk2.Size = New System.Drawing.Size(195, 19)
        Me.txtKariBunKmk2.TabIndex = 22
        Me.txtKariBunKmk2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'txtKasiBunKmk1
        '
        Me.txtKasiBunKmk1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBunKmk1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiBunKmk1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiBunKmk1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiBunKmk1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBunKmk1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBunKmk1.DropDown.AllowDrop = False
        Me.txtKasiBunKmk1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBunKmk1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiBunKmk1.HighlightText = True
        Me.txtKasiBunKmk1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiBunKmk1.Location = New System.Drawing.Point(480, 74)
        Me.txtKasiBunKmk1.MaxLength = 24
        Me.txtKasiBunKmk1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBunKmk1.Name = "txtKasiBunKmk1"
        Me.txtKasiBunKmk1.Size = New System.Drawing.Size(195, 19)
        Me.txtKasiBunKmk1.TabIndex = 26
        Me.txtKasiBunKmk1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKasiBunFl
        '
        Me.chkKasiBunFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiBunFl.Location = New System.Drawing.Point(453, 74)
        Me.chkKasiBunFl.Name = "chkKasiBunFl"
        Me.chkKasiBunFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiBunFl.TabIndex = 25
        Me.chkKasiBunFl.UseVisualStyleBackColor = True
        '
        'lblKasiBunKmk_Title
        '
        Me.lblKasiBunKmk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblKasiBunKmk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiBunKmk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiBunKmk_Title.Location = New System.Drawing.Point(370, 74)
        Me.lblKasiBunKmk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiBunKmk_Title.Name = "lblKasiBunKmk_Title"
        Me.lblKasiBunKmk_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiBunKmk_Title.TabIndex = 24
        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
        Me.lblKasiBunKmk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKariBunKmk1
        '
        Me.txtKariBunKmk1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBunKmk1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariBunKmk1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariBunKmk1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariBunKmk1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBunKmk1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBunKmk1.DropDown.AllowDrop = False
        Me.txtKariBunKmk1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBunKmk1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariBunKmk1.HighlightText = True
        Me.txtKariBunKmk1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariBunKmk1.Location = New System.Drawing.Point(110, 74)
        Me.txtKariBunKmk1.MaxLength = 24
        Me.txtKariBunKmk1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBunKmk1.Name = "txtKariBunKmk1"
        Me.txtKariBunKmk1.Size = New System.Drawing.Size(195, 19)
        Me.txtKariBunKmk1.TabIndex = 20
        Me.txtKariBunKmk1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKariBunFl
        '
        Me.chkKariBunFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariBunFl.Location = New System.Drawing.Point(83, 74)
        Me.chkKariBunFl.Name = "chkKariBunFl"
        Me.chkKariBunFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariBunFl.TabIndex = 19
        Me.chkKariBunFl.UseVisualStyleBackColor = True
        '
        'lblKariBunKmk_Title
        '
        Me.lblKariBunKmk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKariBunKmk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariBunKmk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariBunKmk_Title.Location = New System.Drawing.Point(0, 74)
        Me.lblKariBunKmk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariBunKmk_Title.Name = "lblKariBunKmk_Title"
        Me.lblKariBunKmk_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKariBunKmk_Title.TabIndex = 18
        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
        Me.lblKariBunKmk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTyousei
        '
        Me.cboTyousei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboTyousei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyousei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTyousei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTyousei.DropDown.AllowResize = False
        Me.cboTyousei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyousei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.cboTyousei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTyousei.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTyousei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTyousei.ListHeaderPane.Visible = False
        Me.cboTyousei.Location = New System.Drawing.Point(450, 268)
        Me.cboTyousei.Name = "cboTyousei"
        Me.cboTyousei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyousei.Size = New System.Drawing.Size(50, 19)
        Me.cboTyousei.Spin.Wrap = False
        Me.cboTyousei.TabIndex = 63
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label31.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(370, 268)
        Me.Label31.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 19)
        Me.Label31.TabIndex = 62
        Me.Label31.Text = "調整"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboFusen2
        '
        Me.cboFusen2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboFusen2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFusen2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboFusen2.DisabledForeColor = System.Drawing.Color.Black
        Me.cboFusen2.DropDown.AllowResize = False
        Me.cboFusen2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFusen2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.cboFusen2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFusen2.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboFusen2.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboFusen2.ListHeaderPane.Visible = False
        Me.cboFusen2.Location = New System.Drawing.Point(270, 268)
        Me.cboFusen2.Name = "cboFusen2"
        Me.cboFusen2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFusen2.Size = New System.Drawing.Size(70, 19)
        Me.cboFusen2.Spin.Wrap = False
        Me.cboFusen2.TabIndex = 61
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(190, 268)
        Me.Label30.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 19)
        Me.Label30.TabIndex = 60
        Me.Label30.Text = "付箋2"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboFusen1
        '
        Me.cboFusen1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboFusen1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboFusen1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboFusen1.DisabledForeColor = System.Drawing.Color.Black
        Me.cboFusen1.DropDown.AllowResize = False
        Me.cboFusen1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFusen1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.cboFusen1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboFusen1.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboFusen1.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboFusen1.ListHeaderPane.Visible = False
        Me.cboFusen1.Location = New System.Drawing.Point(80, 268)
        Me.cboFusen1.Name = "cboFusen1"
        Me.cboFusen1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboFusen1.Size = New System.Drawing.Size(70, 19)
        Me.cboFusen1.Spin.Wrap = False
        Me.cboFusen1.TabIndex = 59
        '
        'cboSeiseimoto
        '
        Me.cboSeiseimoto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboSeiseimoto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSeiseimoto.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSeiseimoto.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSeiseimoto.DropDown.AllowResize = False
        Me.cboSeiseimoto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiseimoto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.cboSeiseimoto.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSeiseimoto.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSeiseimoto.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSeiseimoto.ListHeaderPane.Visible = False
        Me.cboSeiseimoto.Location = New System.Drawing.Point(636, 244)
        Me.cboSeiseimoto.Name = "cboSeiseimoto"
        Me.cboSeiseimoto.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSeiseimoto.Size = New System.Drawing.Size(55, 19)
        Me.cboSeiseimoto.Spin.Wrap = False
        Me.cboSeiseimoto.TabIndex = 57
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(556, 244)
        Me.Label29.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 19)
        Me.Label29.TabIndex = 56
        Me.Label29.Text = "生成元"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboToriType
        '
        Me.cboToriType.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboToriType.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboToriType.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboToriType.DisabledForeColor = System.Drawing.Color.Black
        Me.cboToriType.DropDown.AllowResize = False
        Me.cboToriType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboToriType.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.cboToriType.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboToriType.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboToriType.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboToriType.ListHeaderPane.Visible = False
        Me.cboToriType.Location = New System.Drawing.Point(450, 244)
        Me.cboToriType.Name = "cboToriType"
        Me.cboToriType.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboToriType.Size = New System.Drawing.Size(95, 19)
        Me.cboToriType.Spin.Wrap = False
        Me.cboToriType.TabIndex = 55
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(370, 244)
        Me.Label28.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 19)
        Me.Label28.TabIndex = 54
        Me.Label28.Text = "取引タイプ"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKijitu
        '
        Me.txtKijitu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKijitu.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKijitu.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKijitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKijitu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKijitu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKijitu.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKijitu.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKijitu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKijitu.ForeColor = System.Drawing.Color.Black
        Me.txtKijitu.HighlightText = True
        Me.txtKijitu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKijitu.Location = New System.Drawing.Point(270, 244)
        Me.txtKijitu.MaxLength = 10
        Me.txtKijitu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKijitu.Name = "txtKijitu"
        Me.txtKijitu.ReadOnly = True
        Me.txtKijitu.Size = New System.Drawing.Size(80, 19)
        Me.txtKijitu.TabIndex = 53
        Me.txtKijitu.TabStop = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(190, 244)
        Me.Label27.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 19)
        Me.Label27.TabIndex = 52
        Me.Label27.Text = "期日"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKasiZei
        '
        Me.txtKasiZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiZei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiZei.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiZei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiZei.DropDown.AllowDrop = False
        Me.txtKasiZei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiZei.ForeColor = System.Drawing.Color.Black
        Me.txtKasiZei.HighlightText = True
        Me.txtKasiZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiZei.Location = New System.Drawing.Point(450, 196)
        Me.txtKasiZei.MaxLength = 10
        Me.txtKasiZei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiZei.Name = "txtKasiZei"
        Me.txtKasiZei.ReadOnly = True
        Me.txtKasiZei.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiZei.TabIndex = 47
        Me.txtKasiZei.TabStop = False
        '
        'txtKasiGak
        '
        Me.txtKasiGak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiGak.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiGak.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiGak.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiGak.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiGak.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiGak.DropDown.AllowDrop = False
        Me.txtKasiGak.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiGak.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiGak.ForeColor = System.Drawing.Color.Black
        Me.txtKasiGak.HighlightText = True
        Me.txtKasiGak.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiGak.Location = New System.Drawing.Point(450, 172)
        Me.txtKasiGak.MaxLength = 10
        Me.txtKasiGak.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiGak.Name = "txtKasiGak"
        Me.txtKasiGak.ReadOnly = True
        Me.txtKasiGak.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiGak.TabIndex = 43
        Me.txtKasiGak.TabStop = False
        '
        'txtKasiZeiKbn
        '
        Me.txtKasiZeiKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiZeiKbn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiZeiKbn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiZeiKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiZeiKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZeiKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiZeiKbn.DropDown.AllowDrop = False
        Me.txtKasiZeiKbn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiZeiKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiZeiKbn.HighlightText = True
        Me.txtKasiZeiKbn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiZeiKbn.Location = New System.Drawing.Point(450, 148)
        Me.txtKasiZeiKbn.MaxLength = 10
        Me.txtKasiZeiKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiZeiKbn.Name = "txtKasiZeiKbn"
        Me.txtKasiZeiKbn.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiZeiKbn.TabIndex = 39
        Me.txtKasiZeiKbn.Text = "ＫＫＫＫＱ"
        '
        'txtKasiBmn
        '
        Me.txtKasiBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKasiBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKasiBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiBmn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBmn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBmn.DropDown.AllowDrop = False
        Me.txtKasiBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKasiBmn.HighlightText = True
        Me.txtKasiBmn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKasiBmn.Location = New System.Drawing.Point(480, 124)
        Me.txtKasiBmn.MaxLength = 24
        Me.txtKasiBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBmn.Name = "txtKasiBmn"
        Me.txtKasiBmn.Size = New System.Drawing.Size(195, 19)
        Me.txtKasiBmn.TabIndex = 35
        Me.txtKasiBmn.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKasiBmnFl
        '
        Me.chkKasiBmnFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiBmnFl.Location = New System.Drawing.Point(453, 124)
        Me.chkKasiBmnFl.Name = "chkKasiBmnFl"
        Me.chkKasiBmnFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiBmnFl.TabIndex = 34
        Me.chkKasiBmnFl.UseVisualStyleBackColor = True
        '
        'CreditAuxiliaryText
        '
        Me.CreditAuxiliaryText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.CreditAuxiliaryText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.CreditAuxiliaryText.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.CreditAuxiliaryText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CreditAuxiliaryText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CreditAuxiliaryText.DisabledForeColor = System.Drawing.Color.Black
        Me.CreditAuxiliaryText.DropDown.AllowDrop = False
        Me.CreditAuxiliaryText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.CreditAuxiliaryText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.CreditAuxiliaryText.HighlightText = True
        Me.CreditAuxiliaryText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CreditAuxiliaryText.Location = New System.Drawing.Point(480, 49)
        Me.CreditAuxiliaryText.MaxLength = 24
        Me.CreditAuxiliaryText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.CreditAuxiliaryText.Name = "CreditAuxiliaryText"
        Me.CreditAuxiliaryText.Size = New System.Drawing.Size(195, 19)
        Me.CreditAuxiliaryText.TabIndex = 17
        Me.CreditAuxiliaryText.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKasiHjoFl
        '
        Me.chkKasiHjoFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiHjoFl.Location = New System.Drawing.Point(453, 49)
        Me.chkKasiHjoFl.Name = "chkKasiHjoFl"
        Me.chkKasiHjoFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiHjoFl.TabIndex = 16
        Me.chkKasiHjoFl.UseVisualStyleBackColor = True
        '
        'CreditAccountCode
        '
        Me.CreditAccountCode.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.CreditAccountCode.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.CreditAccountCode.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.CreditAccountCode.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CreditAccountCode.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CreditAccountCode.DisabledForeColor = System.Drawing.Color.Black
        Me.CreditAccountCode.DropDown.AllowDrop = False
        Me.CreditAccountCode.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.CreditAccountCode.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.CreditAccountCode.HighlightText = True
        Me.CreditAccountCode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CreditAccountCode.Location = New System.Drawing.Point(450, 25)
        Me.CreditAccountCode.MaxLength = 24
        Me.CreditAccountCode.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.CreditAccountCode.Name = "CreditAccountCode"
        Me.CreditAccountCode.Size = New System.Drawing.Size(195, 19)
        Me.CreditAccountCode.TabIndex = 11
        Me.CreditAccountCode.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(370, 196)
        Me.Label21.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 19)
        Me.Label21.TabIndex = 46
        Me.Label21.Text = "貸方消費税"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(370, 172)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 19)
        Me.Label22.TabIndex = 42
        Me.Label22.Text = "貸方金額"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(370, 148)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 19)
        Me.Label23.TabIndex = 38
        Me.Label23.Text = "貸方税区分"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(370, 124)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 19)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "貸方部門"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiHjo_Title
        '
        Me.lblKasiHjo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblKasiHjo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiHjo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiHjo_Title.Location = New System.Drawing.Point(370, 49)
        Me.lblKasiHjo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiHjo_Title.Name = "lblKasiHjo_Title"
        Me.lblKasiHjo_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKasiHjo_Title.TabIndex = 15
        Me.lblKasiHjo_Title.Text = "貸方補助"
        Me.lblKasiHjo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(370, 25)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 19)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "貸方科目"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMemo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMemo.DropDown.AllowDrop = False
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtMemo.GridLine = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.Single, System.Drawing.SystemColors.ControlDark)
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(80, 292)
        Me.txtMemo.MaxLength = 180
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(640, 33)
        Me.txtMemo.TabIndex = 65
        Me.txtMemo.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtBangou
        '
        Me.txtBangou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtBangou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtBangou.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtBangou.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBangou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBangou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBangou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBangou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBangou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtBangou.ForeColor = System.Drawing.Color.Black
        Me.txtBangou.HighlightText = True
        Me.txtBangou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBangou.Location = New System.Drawing.Point(80, 244)
        Me.txtBangou.MaxLength = 10
        Me.txtBangou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBangou.Name = "txtBangou"
        Me.txtBangou.ReadOnly = True
        Me.txtBangou.Size = New System.Drawing.Size(80, 19)
        Me.txtBangou.TabIndex = 51
        Me.txtBangou.TabStop = False
        '
        'DescriptionText
        '
        Me.DescriptionText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.DescriptionText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.DescriptionText.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.DescriptionText.BackColor = System.Drawing.Color.White
        Me.DescriptionText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DescriptionText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.DescriptionText.DisabledForeColor = System.Drawing.Color.Black
        Me.DescriptionText.DropDown.AllowDrop = False
        Me.DescriptionText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DescriptionText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.DescriptionText.ForeColor = System.Drawing.Color.Black
        Me.DescriptionText.HighlightText = True
        Me.DescriptionText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.DescriptionText.Location = New System.Drawing.Point(80, 220)
        Me.DescriptionText.MaxLength = 64
        Me.DescriptionText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DescriptionText.Name = "DescriptionText"
        Me.DescriptionText.Size = New System.Drawing.Size(455, 19)
        Me.DescriptionText.TabIndex = 49
        Me.DescriptionText.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'txtKariZei
        '
        Me.txtKariZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariZei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariZei.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariZei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariZei.DropDown.AllowDrop = False
        Me.txtKariZei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariZei.ForeColor = System.Drawing.Color.Black
        Me.txtKariZei.HighlightText = True
        Me.txtKariZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariZei.Location = New System.Drawing.Point(80, 196)
        Me.txtKariZei.MaxLength = 10
        Me.txtKariZei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariZei.Name = "txtKariZei"
        Me.txtKariZei.ReadOnly = True
        Me.txtKariZei.Size = New System.Drawing.Size(80, 19)
        Me.txtKariZei.TabIndex = 45
        Me.txtKariZei.TabStop = False
        '
        'txtKariGak
        '
        Me.txtKariGak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariGak.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariGak.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariGak.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariGak.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariGak.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariGak.DropDown.AllowDrop = False
        Me.txtKariGak.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariGak.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariGak.ForeColor = System.Drawing.Color.Black
        Me.txtKariGak.HighlightText = True
        Me.txtKariGak.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariGak.Location = New System.Drawing.Point(80, 172)
        Me.txtKariGak.MaxLength = 10
        Me.txtKariGak.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariGak.Name = "txtKariGak"
        Me.txtKariGak.ReadOnly = True
        Me.txtKariGak.Size = New System.Drawing.Size(80, 19)
        Me.txtKariGak.TabIndex = 41
        Me.txtKariGak.TabStop = False
        '
        'txtKariZeiKbn
        '
        Me.txtKariZeiKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariZeiKbn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariZeiKbn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariZeiKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariZeiKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZeiKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariZeiKbn.DropDown.AllowDrop = False
        Me.txtKariZeiKbn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariZeiKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariZeiKbn.HighlightText = True
        Me.txtKariZeiKbn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariZeiKbn.Location = New System.Drawing.Point(80, 148)
        Me.txtKariZeiKbn.MaxLength = 10
        Me.txtKariZeiKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariZeiKbn.Name = "txtKariZeiKbn"
        Me.txtKariZeiKbn.Size = New System.Drawing.Size(80, 19)
        Me.txtKariZeiKbn.TabIndex = 37
        Me.txtKariZeiKbn.Text = "ＫＫＫＫＱ"
        '
        'txtKariBmn
        '
        Me.txtKariBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKariBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKariBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariBmn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBmn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBmn.DropDown.AllowDrop = False
        Me.txtKariBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKariBmn.HighlightText = True
        Me.txtKariBmn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKariBmn.Location = New System.Drawing.Point(110, 124)
        Me.txtKariBmn.MaxLength = 24
        Me.txtKariBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBmn.Name = "txtKariBmn"
        Me.txtKariBmn.Size = New System.Drawing.Size(195, 19)
        Me.txtKariBmn.TabIndex = 32
        Me.txtKariBmn.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKariBmnFl
        '
        Me.chkKariBmnFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariBmnFl.Location = New System.Drawing.Point(83, 124)
        Me.chkKariBmnFl.Name = "chkKariBmnFl"
        Me.chkKariBmnFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariBmnFl.TabIndex = 31
        Me.chkKariBmnFl.UseVisualStyleBackColor = True
        '
        'DebitAuxiliaryText
        '
        Me.DebitAuxiliaryText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.DebitAuxiliaryText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.DebitAuxiliaryText.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.DebitAuxiliaryText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DebitAuxiliaryText.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.DebitAuxiliaryText.DisabledForeColor = System.Drawing.Color.Black
        Me.DebitAuxiliaryText.DropDown.AllowDrop = False
        Me.DebitAuxiliaryText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DebitAuxiliaryText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.DebitAuxiliaryText.HighlightText = True
        Me.DebitAuxiliaryText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.DebitAuxiliaryText.Location = New System.Drawing.Point(110, 49)
        Me.DebitAuxiliaryText.MaxLength = 24
        Me.DebitAuxiliaryText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DebitAuxiliaryText.Name = "DebitAuxiliaryText"
        Me.DebitAuxiliaryText.Size = New System.Drawing.Size(195, 19)
        Me.DebitAuxiliaryText.TabIndex = 14
        Me.DebitAuxiliaryText.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKariHjoFl
        '
        Me.chkKariHjoFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariHjoFl.Location = New System.Drawing.Point(83, 49)
        Me.chkKariHjoFl.Name = "chkKariHjoFl"
        Me.chkKariHjoFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariHjoFl.TabIndex = 13
        Me.chkKariHjoFl.UseVisualStyleBackColor = True
        '
        'DebitAccountCode
        '
        Me.DebitAccountCode.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.DebitAccountCode.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.DebitAccountCode.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.DebitAccountCode.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DebitAccountCode.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.DebitAccountCode.DisabledForeColor = System.Drawing.Color.Black
        Me.DebitAccountCode.DropDown.AllowDrop = False
        Me.DebitAccountCode.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DebitAccountCode.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.DebitAccountCode.HighlightText = True
        Me.DebitAccountCode.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.DebitAccountCode.Location = New System.Drawing.Point(80, 25)
        Me.DebitAccountCode.MaxLength = 24
        Me.DebitAccountCode.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DebitAccountCode.Name = "DebitAccountCode"
        Me.DebitAccountCode.Size = New System.Drawing.Size(195, 19)
        Me.DebitAccountCode.TabIndex = 9
        Me.DebitAccountCode.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'txtDenpyoYmd
        '
        Me.txtDenpyoYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenpyoYmd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtDenpyoYmd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtDenpyoYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenpyoYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenpyoYmd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenpyoYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtDenpyoYmd.ForeColor = System.Drawing.Color.Black
        Me.txtDenpyoYmd.HighlightText = True
        Me.txtDenpyoYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenpyoYmd.Location = New System.Drawing.Point(636, 1)
        Me.txtDenpyoYmd.MaxLength = 10
        Me.txtDenpyoYmd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenpyoYmd.Name = "txtDenpyoYmd"
        Me.txtDenpyoYmd.ReadOnly = True
        Me.txtDenpyoYmd.Size = New System.Drawing.Size(80, 19)
        Me.txtDenpyoYmd.TabIndex = 7
        Me.txtDenpyoYmd.TabStop = False
        '
        'txtKessan
        '
        Me.txtKessan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKessan.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKessan.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtKessan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKessan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKessan.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKessan.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKessan.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKessan.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtKessan.ForeColor = System.Drawing.Color.Black
        Me.txtKessan.HighlightText = True
        Me.txtKessan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKessan.Location = New System.Drawing.Point(450, 1)
        Me.txtKessan.MaxLength = 10
        Me.txtKessan.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKessan.Name = "txtKessan"
        Me.txtKessan.ReadOnly = True
        Me.txtKessan.Size = New System.Drawing.Size(40, 19)
        Me.txtKessan.TabIndex = 5
        Me.txtKessan.TabStop = False
        '
        'txtDenpyoNo
        '
        Me.txtDenpyoNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenpyoNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtDenpyoNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtDenpyoNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenpyoNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenpyoNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenpyoNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtDenpyoNo.ForeColor = System.Drawing.Color.Black
        Me.txtDenpyoNo.HighlightText = True
        Me.txtDenpyoNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenpyoNo.Location = New System.Drawing.Point(270, 1)
        Me.txtDenpyoNo.MaxLength = 10
        Me.txtDenpyoNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenpyoNo.Name = "txtDenpyoNo"
        Me.txtDenpyoNo.ReadOnly = True
        Me.txtDenpyoNo.Size = New System.Drawing.Size(55, 19)
        Me.txtDenpyoNo.TabIndex = 3
        Me.txtDenpyoNo.TabStop = False
        '
        'txtSikibetuFl
        '
        Me.txtSikibetuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSikibetuFl.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtSikibetuFl.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Default
        Me.txtSikibetuFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSikibetuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSikibetuFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSikibetuFl.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSikibetuFl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSikibetuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Classic
        Me.txtSikibetuFl.ForeColor = System.Drawing.Color.Black
        Me.txtSikibetuFl.HighlightText = True
        Me.txtSikibetuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSikibetuFl.Location = New System.Drawing.Point(80, 1)
        Me.txtSikibetuFl.MaxLength = 10
        Me.txtSikibetuFl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSikibetuFl.Name = "txtSikibetuFl"
        Me.txtSikibetuFl.ReadOnly = True
        Me.txtSikibetuFl.Size = New System.Drawing.Size(40, 19)
        Me.txtSikibetuFl.TabIndex = 1
        Me.txtSikibetuFl.TabStop = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(0, 292)
        Me.Label20.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 19)
        Me.Label20.TabIndex = 64
        Me.Label20.Text = "仕訳メモ"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(0, 268)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 19)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "付箋1"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(0, 244)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 19)
        Me.Label18.TabIndex = 50
        Me.Label18.Text = "番号"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(0, 220)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 19)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "摘要"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(0, 196)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 19)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "借方消費税"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(0, 172)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 19)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "借方金額"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(0, 148)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 19)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "借方税区分"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(0, 124)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 19)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "借方部門"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKariHjo_Title
        '
        Me.lblKariHjo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKariHjo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariHjo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariHjo_Title.Location = New System.Drawing.Point(0, 49)
        Me.lblKariHjo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariHjo_Title.Name = "lblKariHjo_Title"
        Me.lblKariHjo_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblKariHjo_Title.TabIndex = 12
        Me.lblKariHjo_Title.Text = "借方補助"
        Me.lblKariHjo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(0, 25)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 19)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "借方科目"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(556, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "伝票日付"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(370, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 19)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "決算"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(190, 1)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 19)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "伝票番号"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(0, 1)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 19)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "識別フラグ"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDenku
        '
        Me.grpDenku.BackColor = System.Drawing.Color.Transparent
        Me.grpDenku.Controls.Add(Me.pnlDenku)
        Me.grpDenku.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDenku.Location = New System.Drawing.Point(0, 43)
        Me.grpDenku.Name = "grpDenku"
        Me.grpDenku.Size = New System.Drawing.Size(744, 43)
        Me.grpDenku.TabIndex = 3
        Me.grpDenku.TabStop = False
        Me.grpDenku.Text = "伝票区分"
        '
        'pnlDenku
        '
        Me.pnlDenku.Controls.Add(Me.lblDenkuRm)
        Me.pnlDenku.Controls.Add(Me.lblGenkakeFl)
        Me.pnlDenku.Controls.Add(Me.Label5)
        Me.pnlDenku.Controls.Add(Me.lblDenBnrNm)
        Me.pnlDenku.Controls.Add(Me.lblDenkuCd)
        Me.pnlDenku.Controls.Add(Me.Label8)
        Me.pnlDenku.Controls.Add(Me.Label9)
        Me.pnlDenku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDenku.Location = New System.Drawing.Point(3, 16)
        Me.pnlDenku.Name = "pnlDenku"
        Me.pnlDenku.Size = New System.Drawing.Size(738, 24)
        Me.pnlDenku.TabIndex = 2
        '
        'lblDenkuRm
        '
        Me.lblDenkuRm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenkuRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.lblDenkuRm.Location = New System.Drawing.Point(120, 1)
        Me.lblDenkuRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenkuRm.Name = "lblDenkuRm"
        Me.lblDenkuRm.Size = New System.Drawing.Size(55, 19)
        Me.lblDenkuRm.TabIndex = 65
        Me.lblDenkuRm.Text = "ＫＫＫ"
        Me.lblDenkuRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenkakeFl
        '
        Me.lblGenkakeFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenkakeFl.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl.Location = New System.Drawing.Point(450, 1)
        Me.lblGenkakeFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl.Name = "lblGenkakeFl"
        Me.lblGenkakeFl.Size = New System.Drawing.Size(40, 19)
        Me.lblGenkakeFl.TabIndex = 64
        Me.lblGenkakeFl.Text = "ＫＫ"
        Me.lblGenkakeFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(370, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "現掛区分"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenBnrNm
        '
        Me.lblDenBnrNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenBnrNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenBnrNm.ForeColor = System.Drawing.Color.Black
        Me.lblDenBnrNm.Location = New System.Drawing.Point(295, 1)
        Me.lblDenBnrNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenBnrNm.Name = "lblDenBnrNm"
        Me.lblDenBnrNm.Size = New System.Drawing.Size(40, 19)
        Me.lblDenBnrNm.TabIndex = 9
        Me.lblDenBnrNm.Text = "ＫＫ"
        Me.lblDenBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenkuCd
        '
        Me.lblDenkuCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenkuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenkuCd.ForeColor = System.Drawing.Color.Black
        Me.lblDenkuCd.Location = New System.Drawing.Point(80, 1)
        Me.lblDenkuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenkuCd.Name = "lblDenkuCd"
        Me.lblDenkuCd.Size = New System.Drawing.Size(40, 19)
        Me.lblDenkuCd.TabIndex = 8
        Me.lblDenkuCd.Text = "XXX"
        Me.lblDenkuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(215, 1)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "伝票分類"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 1)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "伝区"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpTenkiKbn
        '
        Me.grpTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.grpTenkiKbn.Controls.Add(Me.pnlTenkiKbn)
        Me.grpTenkiKbn.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTenkiKbn.Location = New System.Drawing.Point(0, 0)
        Me.grpTenkiKbn.Name = "grpTenkiKbn"
        Me.grpTenkiKbn.Size = New System.Drawing.Size(744, 43)
        Me.grpTenkiKbn.TabIndex = 1
        Me.grpTenkiKbn.TabStop = False
        Me.grpTenkiKbn.Text = "転記種類"
        '
        'pnlTenkiKbn
        '
        Me.pnlTenkiKbn.Controls.Add(Me.lblTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.Label3)
        Me.pnlTenkiKbn.Controls.Add(Me.lblBmnSiyo)
        Me.pnlTenkiKbn.Controls.Add(Me.lblKaikeiSoftNm)
        Me.pnlTenkiKbn.Controls.Add(Me.Label2)
        Me.pnlTenkiKbn.Controls.Add(Me.Label1)
        Me.pnlTenkiKbn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTenkiKbn.Location = New System.Drawing.Point(3, 16)
        Me.pnlTenkiKbn.Name = "pnlTenkiKbn"
        Me.pnlTenkiKbn.Size = New System.Drawing.Size(738, 24)
        Me.pnlTenkiKbn.TabIndex = 1
        '
        'lblTenkiKbn
        '
        Me.lblTenkiKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTenkiKbn.ForeColor = System.Drawing.Color.Black
        Me.lblTenkiKbn.Location = New System.Drawing.Point(450, 1)
        Me.lblTenkiKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTenkiKbn.Name = "lblTenkiKbn"
        Me.lblTenkiKbn.Size = New System.Drawing.Size(95, 19)
        Me.lblTenkiKbn.TabIndex = 64
        Me.lblTenkiKbn.Text = "ＫＫＫＫＱＫ"
        Me.lblTenkiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(370, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "転記種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBmnSiyo
        '
        Me.lblBmnSiyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblBmnSiyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBmnSiyo.ForeColor = System.Drawing.Color.Black
        Me.lblBmnSiyo.Location = New System.Drawing.Point(295, 1)
        Me.lblBmnSiyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBmnSiyo.Name = "lblBmnSiyo"
        Me.lblBmnSiyo.Size = New System.Drawing.Size(40, 19)
        Me.lblBmnSiyo.TabIndex = 9
        Me.lblBmnSiyo.Text = "有り"
        Me.lblBmnSiyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaikeiSoftNm
        '
        Me.lblKaikeiSoftNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaikeiSoftNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaikeiSoftNm.ForeColor = System.Drawing.Color.Black
        Me.lblKaikeiSoftNm.Location = New System.Drawing.Point(80, 1)
        Me.lblKaikeiSoftNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaikeiSoftNm.Name = "lblKaikeiSoftNm"
        Me.lblKaikeiSoftNm.Size = New System.Drawing.Size(125, 19)
        Me.lblKaikeiSoftNm.TabIndex = 8
        Me.lblKaikeiSoftNm.Text = "弥生会計"
        Me.lblKaikeiSoftNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(215, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "部門使用"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "会計ソフト"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 462)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(744, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(744, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VoucherEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(744, 523)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 560)
        Me.Name = "VoucherEntryForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "弥生仕訳科目設定 － 個別設定画面"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKmk.ResumeLayout(False)
        Me.pnlKmk.ResumeLayout(False)
        Me.pnlKmk.PerformLayout()
        CType(Me.txtKasiBunKmk2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBunKmk2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiBunKmk1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBunKmk1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyousei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFusen2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFusen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSeiseimoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboToriType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKijitu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiZei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiGak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiZeiKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiBmn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreditAuxiliaryText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CreditAccountCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBangou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DescriptionText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariZei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariGak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariZeiKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBmn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DebitAuxiliaryText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DebitAccountCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenpyoYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKessan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenpyoNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSikibetuFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDenku.ResumeLayout(False)
        Me.pnlDenku.ResumeLayout(False)
        Me.grpTenkiKbn.ResumeLayout(False)
        Me.pnlTenkiKbn.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
