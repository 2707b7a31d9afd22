Partial Class CompanyAddForm
    Inherits FRM_COM01_001

    '''<summary>
    '''デザイナー サポートに必要なメソッドです。このメソッドの内容を
    '''コード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompanyAddForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboCopyKaisya = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.CompanyPanel = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUrl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMail = New MiteRio.Ctl_GcColorText(Me.components)
        Me.FaxNumberBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTelno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.KanaNameBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SalesDatePanel = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlKetaJur = New System.Windows.Forms.Panel()
        Me.radSyosu_Jur_4 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Jur_3 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Jur_2 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Jur_1 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Jur_0 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKetaTanka = New System.Windows.Forms.Panel()
        Me.radSyosu_Tanka_4 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Tanka_3 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Tanka_2 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Tanka_1 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Tanka_0 = New MiteRio.Ctl_ColorRadio()
        Me.pnlKetaSur = New System.Windows.Forms.Panel()
        Me.radSyosu_Sur_4 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Sur_3 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Sur_2 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Sur_1 = New MiteRio.Ctl_ColorRadio()
        Me.radSyosu_Sur_0 = New MiteRio.Ctl_ColorRadio()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtKessanMd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtKessanYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.IntroductionDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CopyCompanyPanel = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlCopyMst = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.CopyItemCheck42 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck41 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck40 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck39 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck38 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck37 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck36 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck35 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck34 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck33 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck32 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck31 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck30 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck29 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck28 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck27 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck26 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck25 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck24 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck23 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck22 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck21 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck20 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck19 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck18 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck17 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck16 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck15 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck14 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck13 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck12 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck11 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck10 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck9 = New MiteRio.Ctl_ColorCheck()
        Me.CopyItemCheck8 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck7 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck6 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck5 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck4 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck3 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck2 = New MiteRio.Ctl_ColorCheck()
        Me.CopyMstCheck1 = New MiteRio.Ctl_ColorCheck()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.cboCopyKaisya, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompanyPanel.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FaxNumberBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KanaNameBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SalesDatePanel.SuspendLayout()
        Me.pnlKetaJur.SuspendLayout()
        Me.pnlKetaTanka.SuspendLayout()
        Me.pnlKetaSur.SuspendLayout()
        CType(Me.txtKessanMd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKessanYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntroductionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CopyCompanyPanel.SuspendLayout()
        Me.pnlCopyMst.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 419)
        Me.pnlFoot.Size = New System.Drawing.Size(661, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF5.TabStop = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        '
        'btnF6
        '
        Me.btnF6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF6.TabStop = False
        Me.btnF6.Text = ""
        Me.btnF6.Visible = False
        '
        'btnF12
        '
        Me.btnF12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        Me.btnF12.TabStop = False
        Me.btnF12.Text = "ｷｬﾝｾﾙ"
        '
        'btnF7
        '
        Me.btnF7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF7.TabStop = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF11.TabStop = False
        Me.btnF11.Text = "次へ"
        '
        'btnF8
        '
        Me.btnF8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF8.Location = New System.Drawing.Point(292, 3)
        Me.btnF8.TabStop = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF10.TabStop = False
        Me.btnF10.Text = "戻る"
        '
        'btnF9
        '
        Me.btnF9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF9.TabStop = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(661, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Visible = False
        '
        'lblF12
        '
        Me.lblF12.Location = New System.Drawing.Point(685, 25)
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Location = New System.Drawing.Point(292, 25)
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblF6
        '
        Me.lblF6.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "会社データ新規作成"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.SalesDatePanel)
        Me.pnl1.Controls.Add(Me.CompanyPanel)
        Me.pnl1.Controls.Add(Me.pnlCopyMst)
        Me.pnl1.Controls.Add(Me.CopyCompanyPanel)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(661, 385)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(549, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'cboCopyKaisya
        '
        Me.cboCopyKaisya.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboCopyKaisya.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboCopyKaisya.DropDown.AllowResize = False
        Me.cboCopyKaisya.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyKaisya.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboCopyKaisya.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboCopyKaisya.ListHeaderPane.Visible = False
        Me.cboCopyKaisya.Location = New System.Drawing.Point(109, 48)
        Me.cboCopyKaisya.Name = "cboCopyKaisya"
        Me.cboCopyKaisya.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboCopyKaisya, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.cboCopyKaisya, Me.cboCopyKaisya}, New String() {"ShortcutClear", "ApplyRecommendedValue"}))
        Me.cboCopyKaisya.Size = New System.Drawing.Size(246, 21)
        Me.cboCopyKaisya.Spin.AllowSpin = False
        Me.cboCopyKaisya.TabIndex = 5
        '
        'CompanyPanel
        '
        Me.CompanyPanel.Controls.Add(Me.Label18)
        Me.CompanyPanel.Controls.Add(Me.Label17)
        Me.CompanyPanel.Controls.Add(Me.txtCd)
        Me.CompanyPanel.Controls.Add(Me.txtUrl)
        Me.CompanyPanel.Controls.Add(Me.txtMail)
        Me.CompanyPanel.Controls.Add(Me.FaxNumberBox)
        Me.CompanyPanel.Controls.Add(Me.txtTelno)
        Me.CompanyPanel.Controls.Add(Me.txtAdr2)
        Me.CompanyPanel.Controls.Add(Me.txtAdr1)
        Me.CompanyPanel.Controls.Add(Me.txtPostNo)
        Me.CompanyPanel.Controls.Add(Me.KanaNameBox)
        Me.CompanyPanel.Controls.Add(Me.txtRm)
        Me.CompanyPanel.Controls.Add(Me.txtNm)
        Me.CompanyPanel.Controls.Add(Me.Label11)
        Me.CompanyPanel.Controls.Add(Me.Label10)
        Me.CompanyPanel.Controls.Add(Me.Label9)
        Me.CompanyPanel.Controls.Add(Me.Label8)
        Me.CompanyPanel.Controls.Add(Me.Label7)
        Me.CompanyPanel.Controls.Add(Me.Label6)
        Me.CompanyPanel.Controls.Add(Me.Label5)
        Me.CompanyPanel.Controls.Add(Me.Label4)
        Me.CompanyPanel.Controls.Add(Me.Label3)
        Me.CompanyPanel.Controls.Add(Me.Label2)
        Me.CompanyPanel.Controls.Add(Me.Label1)
        Me.CompanyPanel.Location = New System.Drawing.Point(13, 18)
        Me.CompanyPanel.Name = "CompanyPanel"
        Me.CompanyPanel.Size = New System.Drawing.Size(292, 169)
        Me.CompanyPanel.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(20, 269)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(455, 13)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "登録後の会社情報は後から　システム管理→会社登録　で変更できます"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(20, 238)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(161, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "会社名のみ必須入力です"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCd.Format = "9"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(108, 36)
        Me.txtCd.MaxLength = 4
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Size = New System.Drawing.Size(43, 19)
        Me.txtCd.TabIndex = 0
        Me.txtCd.Text = "1234"
        Me.txtCd.Visible = False
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUrl.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtUrl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUrl.DropDown.AllowDrop = False
        Me.txtUrl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtUrl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUrl.Format = "aA9#@"
        Me.txtUrl.HighlightText = True
        Me.txtUrl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUrl.Location = New System.Drawing.Point(108, 204)
        Me.txtUrl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(362, 19)
        Me.txtUrl.TabIndex = 10
        Me.txtUrl.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'txtMail
        '
        Me.txtMail.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtMail.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtMail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail.DropDown.AllowDrop = False
        Me.txtMail.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtMail.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMail.Format = "aA9#@"
        Me.txtMail.HighlightText = True
        Me.txtMail.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMail.Location = New System.Drawing.Point(108, 183)
        Me.txtMail.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(362, 19)
        Me.txtMail.TabIndex = 9
        Me.txtMail.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'FaxNumberBox
        '
        Me.FaxNumberBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.FaxNumberBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.FaxNumberBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.FaxNumberBox.DropDown.AllowDrop = False
        Me.FaxNumberBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.FaxNumberBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.FaxNumberBox.HighlightText = True
        Me.FaxNumberBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.FaxNumberBox.Location = New System.Drawing.Point(108, 162)
        Me.FaxNumberBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.FaxNumberBox.Name = "FaxNumberBox"
        Me.FaxNumberBox.Size = New System.Drawing.Size(116, 19)
        Me.FaxNumberBox.TabIndex = 8
        Me.FaxNumberBox.Text = "12345678901234"
        '
        'txtTelno
        '
        Me.txtTelno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTelno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTelno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelno.DropDown.AllowDrop = False
        Me.txtTelno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtTelno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTelno.Format = "9#"
        Me.txtTelno.HighlightText = True
        Me.txtTelno.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTelno.Location = New System.Drawing.Point(108, 141)
        Me.txtTelno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Size = New System.Drawing.Size(116, 19)
        Me.txtTelno.TabIndex = 7
        Me.txtTelno.Text = "12345678901234"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DropDown.AllowDrop = False
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.Location = New System.Drawing.Point(336, 120)
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(222, 19)
        Me.txtAdr2.TabIndex = 6
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DropDown.AllowDrop = False
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.Location = New System.Drawing.Point(108, 120)
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(222, 19)
        Me.txtAdr1.TabIndex = 5
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtPostNo.Format = "9#"
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPostNo.Location = New System.Drawing.Point(108, 99)
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(75, 19)
        Me.txtPostNo.TabIndex = 4
        Me.txtPostNo.Text = "123-4567"
        '
        'KanaNameBox
        '
        Me.KanaNameBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.KanaNameBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.KanaNameBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.KanaNameBox.DropDown.AllowDrop = False
        Me.KanaNameBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.KanaNameBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.KanaNameBox.HighlightText = True
        Me.KanaNameBox.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.KanaNameBox.Location = New System.Drawing.Point(108, 78)
        Me.KanaNameBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.KanaNameBox.Name = "KanaNameBox"
        Me.KanaNameBox.Size = New System.Drawing.Size(301, 19)
        Me.KanaNameBox.TabIndex = 3
        Me.KanaNameBox.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtRm.HighlightText = True
        Me.txtRm.Location = New System.Drawing.Point(525, 57)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(84, 19)
        Me.txtRm.TabIndex = 2
        Me.txtRm.Text = "ＫＫＫＫＱ"
        '
        'txtNm
        '
        Me.txtNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm.DropDown.AllowDrop = False
        Me.txtNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Clip
        Me.txtNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm.HighlightText = True
        Me.txtNm.Location = New System.Drawing.Point(108, 57)
        Me.txtNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm.Name = "txtNm"
        Me.txtNm.Size = New System.Drawing.Size(301, 19)
        Me.txtNm.TabIndex = 1
        Me.txtNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(11, 204)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 19)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "URL"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(11, 183)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 19)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "メール"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(11, 162)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 19)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "FAX"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(11, 141)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 19)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "電話番号"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(11, 120)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "住所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(11, 99)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "郵便番号"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(11, 78)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "会社カナ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(11, 57)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "会社名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(427, 57)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 19)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "会社略名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(11, 36)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "会社コード"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(259, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "追加する会社情報を入力してください。"
        '
        'SalesDatePanel
        '
        Me.SalesDatePanel.Controls.Add(Me.Label26)
        Me.SalesDatePanel.Controls.Add(Me.Label25)
        Me.SalesDatePanel.Controls.Add(Me.pnlKetaJur)
        Me.SalesDatePanel.Controls.Add(Me.pnlKetaTanka)
        Me.SalesDatePanel.Controls.Add(Me.pnlKetaSur)
        Me.SalesDatePanel.Controls.Add(Me.Label20)
        Me.SalesDatePanel.Controls.Add(Me.Label24)
        Me.SalesDatePanel.Controls.Add(Me.Label23)
        Me.SalesDatePanel.Controls.Add(Me.Label22)
        Me.SalesDatePanel.Controls.Add(Me.txtKessanMd)
        Me.SalesDatePanel.Controls.Add(Me.Label21)
        Me.SalesDatePanel.Controls.Add(Me.txtKessanYmd)
        Me.SalesDatePanel.Controls.Add(Me.Label16)
        Me.SalesDatePanel.Controls.Add(Me.Label15)
        Me.SalesDatePanel.Controls.Add(Me.IntroductionDate)
        Me.SalesDatePanel.Controls.Add(Me.Label14)
        Me.SalesDatePanel.Location = New System.Drawing.Point(334, 18)
        Me.SalesDatePanel.Name = "SalesDatePanel"
        Me.SalesDatePanel.Size = New System.Drawing.Size(303, 169)
        Me.SalesDatePanel.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(130, 60)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(231, 13)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "決算日の登録後の変更はできません"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(29, 205)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(553, 13)
        Me.Label25.TabIndex = 40
        Me.Label25.Text = "登録後の小数点以下表示桁数は後から　システム管理　→　運用設定　で変更できます"
        '
        'pnlKetaJur
        '
        Me.pnlKetaJur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKetaJur.Controls.Add(Me.radSyosu_Jur_4)
        Me.pnlKetaJur.Controls.Add(Me.radSyosu_Jur_3)
        Me.pnlKetaJur.Controls.Add(Me.radSyosu_Jur_2)
        Me.pnlKetaJur.Controls.Add(Me.radSyosu_Jur_1)
        Me.pnlKetaJur.Controls.Add(Me.radSyosu_Jur_0)
        Me.pnlKetaJur.Location = New System.Drawing.Point(127, 174)
        Me.pnlKetaJur.Name = "pnlKetaJur"
        Me.pnlKetaJur.Size = New System.Drawing.Size(410, 19)
        Me.pnlKetaJur.TabIndex = 39
        '
        'radSyosu_Jur_4
        '
        Me.radSyosu_Jur_4.AutoSize = True
        Me.radSyosu_Jur_4.Location = New System.Drawing.Point(305, 1)
        Me.radSyosu_Jur_4.Name = "radSyosu_Jur_4"
        Me.radSyosu_Jur_4.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Jur_4.TabIndex = 4
        Me.radSyosu_Jur_4.Text = "4桁"
        Me.radSyosu_Jur_4.UseVisualStyleBackColor = True
        '
        'radSyosu_Jur_3
        '
        Me.radSyosu_Jur_3.AutoSize = True
        Me.radSyosu_Jur_3.Location = New System.Drawing.Point(253, 1)
        Me.radSyosu_Jur_3.Name = "radSyosu_Jur_3"
        Me.radSyosu_Jur_3.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Jur_3.TabIndex = 3
        Me.radSyosu_Jur_3.Text = "3桁"
        Me.radSyosu_Jur_3.UseVisualStyleBackColor = True
        '
        'radSyosu_Jur_2
        '
        Me.radSyosu_Jur_2.AutoSize = True
        Me.radSyosu_Jur_2.Location = New System.Drawing.Point(201, 1)
        Me.radSyosu_Jur_2.Name = "radSyosu_Jur_2"
        Me.radSyosu_Jur_2.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Jur_2.TabIndex = 2
        Me.radSyosu_Jur_2.Text = "2桁"
        Me.radSyosu_Jur_2.UseVisualStyleBackColor = True
        '
        'radSyosu_Jur_1
        '
        Me.radSyosu_Jur_1.AutoSize = True
        Me.radSyosu_Jur_1.Location = New System.Drawing.Point(149, 1)
        Me.radSyosu_Jur_1.Name = "radSyosu_Jur_1"
        Me.radSyosu_Jur_1.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Jur_1.TabIndex = 1
        Me.radSyosu_Jur_1.Text = "1桁"
        Me.radSyosu_Jur_1.UseVisualStyleBackColor = True
        '
        'radSyosu_Jur_0
        '
        Me.radSyosu_Jur_0.AutoSize = True
        Me.radSyosu_Jur_0.Checked = True
        Me.radSyosu_Jur_0.Location = New System.Drawing.Point(5, 1)
        Me.radSyosu_Jur_0.Name = "radSyosu_Jur_0"
        Me.radSyosu_Jur_0.Size = New System.Drawing.Size(137, 17)
        Me.radSyosu_Jur_0.TabIndex = 0
        Me.radSyosu_Jur_0.TabStop = True
        Me.radSyosu_Jur_0.Text = "小数点以下は不要"
        Me.radSyosu_Jur_0.UseVisualStyleBackColor = True
        '
        'pnlKetaTanka
        '
        Me.pnlKetaTanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKetaTanka.Controls.Add(Me.radSyosu_Tanka_4)
        Me.pnlKetaTanka.Controls.Add(Me.radSyosu_Tanka_3)
        Me.pnlKetaTanka.Controls.Add(Me.radSyosu_Tanka_2)
        Me.pnlKetaTanka.Controls.Add(Me.radSyosu_Tanka_1)
        Me.pnlKetaTanka.Controls.Add(Me.radSyosu_Tanka_0)
        Me.pnlKetaTanka.Location = New System.Drawing.Point(127, 122)
        Me.pnlKetaTanka.Name = "pnlKetaTanka"
        Me.pnlKetaTanka.Size = New System.Drawing.Size(410, 19)
        Me.pnlKetaTanka.TabIndex = 36
        '
        'radSyosu_Tanka_4
        '
        Me.radSyosu_Tanka_4.AutoSize = True
        Me.radSyosu_Tanka_4.Location = New System.Drawing.Point(305, 1)
        Me.radSyosu_Tanka_4.Name = "radSyosu_Tanka_4"
        Me.radSyosu_Tanka_4.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Tanka_4.TabIndex = 4
        Me.radSyosu_Tanka_4.Text = "4桁"
        Me.radSyosu_Tanka_4.UseVisualStyleBackColor = True
        '
        'radSyosu_Tanka_3
        '
        Me.radSyosu_Tanka_3.AutoSize = True
        Me.radSyosu_Tanka_3.Location = New System.Drawing.Point(253, 1)
        Me.radSyosu_Tanka_3.Name = "radSyosu_Tanka_3"
        Me.radSyosu_Tanka_3.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Tanka_3.TabIndex = 3
        Me.radSyosu_Tanka_3.Text = "3桁"
        Me.radSyosu_Tanka_3.UseVisualStyleBackColor = True
        '
        'radSyosu_Tanka_2
        '
        Me.radSyosu_Tanka_2.AutoSize = True
        Me.radSyosu_Tanka_2.Location = New System.Drawing.Point(201, 1)
        Me.radSyosu_Tanka_2.Name = "radSyosu_Tanka_2"
        Me.radSyosu_Tanka_2.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Tanka_2.TabIndex = 2
        Me.radSyosu_Tanka_2.Text = "2桁"
        Me.radSyosu_Tanka_2.UseVisualStyleBackColor = True
        '
        'radSyosu_Tanka_1
        '
        Me.radSyosu_Tanka_1.AutoSize = True
        Me.radSyosu_Tanka_1.Location = New System.Drawing.Point(149, 1)
        Me.radSyosu_Tanka_1.Name = "radSyosu_Tanka_1"
        Me.radSyosu_Tanka_1.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Tanka_1.TabIndex = 1
        Me.radSyosu_Tanka_1.Text = "1桁"
        Me.radSyosu_Tanka_1.UseVisualStyleBackColor = True
        '
        'radSyosu_Tanka_0
        '
        Me.radSyosu_Tanka_0.AutoSize = True
        Me.radSyosu_Tanka_0.Checked = True
        Me.radSyosu_Tanka_0.Location = New System.Drawing.Point(5, 1)
        Me.radSyosu_Tanka_0.Name = "radSyosu_Tanka_0"
        Me.radSyosu_Tanka_0.Size = New System.Drawing.Size(137, 17)
        Me.radSyosu_Tanka_0.TabIndex = 0
        Me.radSyosu_Tanka_0.TabStop = True
        Me.radSyosu_Tanka_0.Text = "小数点以下は不要"
        Me.radSyosu_Tanka_0.UseVisualStyleBackColor = True
        '
        'pnlKetaSur
        '
        Me.pnlKetaSur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKetaSur.Controls.Add(Me.radSyosu_Sur_4)
        Me.pnlKetaSur.Controls.Add(Me.radSyosu_Sur_3)
        Me.pnlKetaSur.Controls.Add(Me.radSyosu_Sur_2)
        Me.pnlKetaSur.Controls.Add(Me.radSyosu_Sur_1)
        Me.pnlKetaSur.Controls.Add(Me.radSyosu_Sur_0)
        Me.pnlKetaSur.Location = New System.Drawing.Point(127, 148)
        Me.pnlKetaSur.Name = "pnlKetaSur"
        Me.pnlKetaSur.Size = New System.Drawing.Size(410, 19)
        Me.pnlKetaSur.TabIndex = 38
        '
        'radSyosu_Sur_4
        '
        Me.radSyosu_Sur_4.AutoSize = True
        Me.radSyosu_Sur_4.Location = New System.Drawing.Point(305, 1)
        Me.radSyosu_Sur_4.Name = "radSyosu_Sur_4"
        Me.radSyosu_Sur_4.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Sur_4.TabIndex = 4
        Me.radSyosu_Sur_4.Text = "4桁"
        Me.radSyosu_Sur_4.UseVisualStyleBackColor = True
        '
        'radSyosu_Sur_3
        '
        Me.radSyosu_Sur_3.AutoSize = True
        Me.radSyosu_Sur_3.Location = New System.Drawing.Point(253, 1)
        Me.radSyosu_Sur_3.Name = "radSyosu_Sur_3"
        Me.radSyosu_Sur_3.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Sur_3.TabIndex = 3
        Me.radSyosu_Sur_3.Text = "3桁"
        Me.radSyosu_Sur_3.UseVisualStyleBackColor = True
        '
        'radSyosu_Sur_2
        '
        Me.radSyosu_Sur_2.AutoSize = True
        Me.radSyosu_Sur_2.Location = New System.Drawing.Point(201, 1)
        Me.radSyosu_Sur_2.Name = "radSyosu_Sur_2"
        Me.radSyosu_Sur_2.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Sur_2.TabIndex = 2
        Me.radSyosu_Sur_2.Text = "2桁"
        Me.radSyosu_Sur_2.UseVisualStyleBackColor = True
        '
        'radSyosu_Sur_1
        '
        Me.radSyosu_Sur_1.AutoSize = True
        Me.radSyosu_Sur_1.Location = New System.Drawing.Point(149, 1)
        Me.radSyosu_Sur_1.Name = "radSyosu_Sur_1"
        Me.radSyosu_Sur_1.Size = New System.Drawing.Size(46, 17)
        Me.radSyosu_Sur_1.TabIndex = 1
        Me.radSyosu_Sur_1.Text = "1桁"
        Me.radSyosu_Sur_1.UseVisualStyleBackColor = True
        '
        'radSyosu_Sur_0
        '
        Me.radSyosu_Sur_0.AutoSize = True
        Me.radSyosu_Sur_0.Checked = True
        Me.radSyosu_Sur_0.Location = New System.Drawing.Point(5, 1)
        Me.radSyosu_Sur_0.Name = "radSyosu_Sur_0"
        Me.radSyosu_Sur_0.Size = New System.Drawing.Size(137, 17)
        Me.radSyosu_Sur_0.TabIndex = 0
        Me.radSyosu_Sur_0.TabStop = True
        Me.radSyosu_Sur_0.Text = "小数点以下は不要"
        Me.radSyosu_Sur_0.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 99)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(315, 13)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "各項目の小数点以下表示桁数を選択してください"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(29, 174)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(99, 19)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "重量"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(29, 148)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(99, 19)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "数量"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(29, 122)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(99, 19)
        Me.Label22.TabIndex = 35
        Me.Label22.Text = "単価"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKessanMd
        '
        Me.txtKessanMd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKessanMd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKessanMd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKessanMd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKessanMd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKessanMd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKessanMd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKessanMd.Location = New System.Drawing.Point(127, 34)
        Me.txtKessanMd.Name = "txtKessanMd"
        Me.txtKessanMd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard
        Me.txtKessanMd.orgMaxValue = "9999/12/31"
        Me.txtKessanMd.orgMinValue = "0001/01/01"
        Me.txtKessanMd.Padding = New System.Windows.Forms.Padding(10, 1, 1, 1)
        Me.txtKessanMd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKessanMd.Size = New System.Drawing.Size(129, 19)
        Me.txtKessanMd.Spin.AllowSpin = False
        Me.txtKessanMd.TabIndex = 32
        Me.txtKessanMd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(29, 34)
        Me.Label21.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(99, 19)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "決算日"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.Visible = False
        '
        'txtKessanYmd
        '
        Me.txtKessanYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKessanYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKessanYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKessanYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKessanYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKessanYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKessanYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKessanYmd.Location = New System.Drawing.Point(436, 30)
        Me.txtKessanYmd.Name = "txtKessanYmd"
        Me.txtKessanYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard
        Me.txtKessanYmd.orgMaxValue = "9999/12/31"
        Me.txtKessanYmd.orgMinValue = "0001/01/01"
        Me.txtKessanYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKessanYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtKessanYmd.Spin.AllowSpin = False
        Me.txtKessanYmd.TabIndex = 5
        Me.txtKessanYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtKessanYmd.Visible = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(337, 30)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 19)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "決算月日"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(337, 9)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(99, 19)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "導入年月日"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Visible = False
        '
        'IntroductionDate
        '
        Me.IntroductionDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.IntroductionDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.IntroductionDate.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.IntroductionDate.DisabledForeColor = System.Drawing.Color.Black
        Me.IntroductionDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.IntroductionDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.IntroductionDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.IntroductionDate.Location = New System.Drawing.Point(436, 9)
        Me.IntroductionDate.Name = "IntroductionDate"
        Me.IntroductionDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard
        Me.IntroductionDate.orgMaxValue = "9999/12/31"
        Me.IntroductionDate.orgMinValue = "0001/01/01"
        Me.IntroductionDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.IntroductionDate.Size = New System.Drawing.Size(120, 19)
        Me.IntroductionDate.Spin.AllowSpin = False
        Me.IntroductionDate.TabIndex = 2
        Me.IntroductionDate.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.IntroductionDate.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(245, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "決算日（月日）を入力してください。"
        '
        'CopyCompanyPanel
        '
        Me.CopyCompanyPanel.Controls.Add(Me.cboCopyKaisya)
        Me.CopyCompanyPanel.Controls.Add(Me.Label13)
        Me.CopyCompanyPanel.Controls.Add(Me.Label12)
        Me.CopyCompanyPanel.Location = New System.Drawing.Point(13, 198)
        Me.CopyCompanyPanel.Name = "CopyCompanyPanel"
        Me.CopyCompanyPanel.Size = New System.Drawing.Size(292, 169)
        Me.CopyCompanyPanel.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(609, 26)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "既存のマスタやシステム管理設定を複写する場合は、複写元の会社データを指定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複写しない場" &
    "合は空白のまま進んでください。"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(11, 48)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 19)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "複写元会社"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCopyMst
        '
        Me.pnlCopyMst.Controls.Add(Me.lblMemo)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck42)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck41)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck40)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck39)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck38)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck37)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck36)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck35)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck34)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck33)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck32)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck31)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck30)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck29)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck28)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck27)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck26)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck25)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck24)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck23)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck22)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck21)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck20)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck19)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck18)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck17)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck16)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck15)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck14)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck13)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck12)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck11)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck10)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck9)
        Me.pnlCopyMst.Controls.Add(Me.CopyItemCheck8)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck7)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck6)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck5)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck4)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck3)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck2)
        Me.pnlCopyMst.Controls.Add(Me.CopyMstCheck1)
        Me.pnlCopyMst.Controls.Add(Me.Label19)
        Me.pnlCopyMst.Location = New System.Drawing.Point(334, 198)
        Me.pnlCopyMst.Name = "pnlCopyMst"
        Me.pnlCopyMst.Size = New System.Drawing.Size(303, 169)
        Me.pnlCopyMst.TabIndex = 3
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMemo.Location = New System.Drawing.Point(32, 106)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(371, 39)
        Me.lblMemo.TabIndex = 45
        Me.lblMemo.Text = "チェックボックスのTEXTはソース内で記述してください！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Checked=True/Falseチェックの際に不具合発生しま" &
    "す" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by YAMADA"
        '
        'CopyItemCheck42
        '
        Me.CopyItemCheck42.AutoSize = True
        Me.CopyItemCheck42.Location = New System.Drawing.Point(451, 362)
        Me.CopyItemCheck42.Name = "CopyItemCheck42"
        Me.CopyItemCheck42.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck42.TabIndex = 44
        Me.CopyItemCheck42.UseVisualStyleBackColor = True
        Me.CopyItemCheck42.Visible = False
        '
        'CopyItemCheck41
        '
        Me.CopyItemCheck41.AutoSize = True
        Me.CopyItemCheck41.Location = New System.Drawing.Point(451, 339)
        Me.CopyItemCheck41.Name = "CopyItemCheck41"
        Me.CopyItemCheck41.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck41.TabIndex = 43
        Me.CopyItemCheck41.UseVisualStyleBackColor = True
        Me.CopyItemCheck41.Visible = False
        '
        'CopyItemCheck40
        '
        Me.CopyItemCheck40.AutoSize = True
        Me.CopyItemCheck40.Location = New System.Drawing.Point(451, 316)
        Me.CopyItemCheck40.Name = "CopyItemCheck40"
        Me.CopyItemCheck40.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck40.TabIndex = 42
        Me.CopyItemCheck40.UseVisualStyleBackColor = True
        Me.CopyItemCheck40.Visible = False
        '
        'CopyItemCheck39
        '
        Me.CopyItemCheck39.AutoSize = True
        Me.CopyItemCheck39.Location = New System.Drawing.Point(451, 293)
        Me.CopyItemCheck39.Name = "CopyItemCheck39"
        Me.CopyItemCheck39.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck39.TabIndex = 41
        Me.CopyItemCheck39.UseVisualStyleBackColor = True
        Me.CopyItemCheck39.Visible = False
        '
        'CopyItemCheck38
        '
        Me.CopyItemCheck38.AutoSize = True
        Me.CopyItemCheck38.Location = New System.Drawing.Point(451, 270)
        Me.CopyItemCheck38.Name = "CopyItemCheck38"
        Me.CopyItemCheck38.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck38.TabIndex = 40
        Me.CopyItemCheck38.UseVisualStyleBackColor = True
        Me.CopyItemCheck38.Visible = False
        '
        'CopyItemCheck37
        '
        Me.CopyItemCheck37.AutoSize = True
        Me.CopyItemCheck37.Location = New System.Drawing.Point(451, 247)
        Me.CopyItemCheck37.Name = "CopyItemCheck37"
        Me.CopyItemCheck37.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck37.TabIndex = 39
        Me.CopyItemCheck37.UseVisualStyleBackColor = True
        Me.CopyItemCheck37.Visible = False
        '
        'CopyItemCheck36
        '
        Me.CopyItemCheck36.AutoSize = True
        Me.CopyItemCheck36.Location = New System.Drawing.Point(451, 224)
        Me.CopyItemCheck36.Name = "CopyItemCheck36"
        Me.CopyItemCheck36.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck36.TabIndex = 38
        Me.CopyItemCheck36.UseVisualStyleBackColor = True
        Me.CopyItemCheck36.Visible = False
        '
        'CopyItemCheck35
        '
        Me.CopyItemCheck35.AutoSize = True
        Me.CopyItemCheck35.Location = New System.Drawing.Point(451, 203)
        Me.CopyItemCheck35.Name = "CopyItemCheck35"
        Me.CopyItemCheck35.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck35.TabIndex = 37
        Me.CopyItemCheck35.UseVisualStyleBackColor = True
        Me.CopyItemCheck35.Visible = False
        '
        'CopyItemCheck34
        '
        Me.CopyItemCheck34.AutoSize = True
        Me.CopyItemCheck34.Location = New System.Drawing.Point(451, 180)
        Me.CopyItemCheck34.Name = "CopyItemCheck34"
        Me.CopyItemCheck34.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck34.TabIndex = 36
        Me.CopyItemCheck34.UseVisualStyleBackColor = True
        Me.CopyItemCheck34.Visible = False
        '
        'CopyItemCheck33
        '
        Me.CopyItemCheck33.AutoSize = True
        Me.CopyItemCheck33.Location = New System.Drawing.Point(451, 157)
        Me.CopyItemCheck33.Name = "CopyItemCheck33"
        Me.CopyItemCheck33.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck33.TabIndex = 35
        Me.CopyItemCheck33.UseVisualStyleBackColor = True
        Me.CopyItemCheck33.Visible = False
        '
        'CopyItemCheck32
        '
        Me.CopyItemCheck32.AutoSize = True
        Me.CopyItemCheck32.Location = New System.Drawing.Point(451, 134)
        Me.CopyItemCheck32.Name = "CopyItemCheck32"
        Me.CopyItemCheck32.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck32.TabIndex = 34
        Me.CopyItemCheck32.UseVisualStyleBackColor = True
        Me.CopyItemCheck32.Visible = False
        '
        'CopyItemCheck31
        '
        Me.CopyItemCheck31.AutoSize = True
        Me.CopyItemCheck31.Location = New System.Drawing.Point(451, 111)
        Me.CopyItemCheck31.Name = "CopyItemCheck31"
        Me.CopyItemCheck31.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck31.TabIndex = 33
        Me.CopyItemCheck31.UseVisualStyleBackColor = True
        Me.CopyItemCheck31.Visible = False
        '
        'CopyItemCheck30
        '
        Me.CopyItemCheck30.AutoSize = True
        Me.CopyItemCheck30.Location = New System.Drawing.Point(451, 88)
        Me.CopyItemCheck30.Name = "CopyItemCheck30"
        Me.CopyItemCheck30.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck30.TabIndex = 32
        Me.CopyItemCheck30.UseVisualStyleBackColor = True
        Me.CopyItemCheck30.Visible = False
        '
        'CopyItemCheck29
        '
        Me.CopyItemCheck29.AutoSize = True
        Me.CopyItemCheck29.Location = New System.Drawing.Point(451, 65)
        Me.CopyItemCheck29.Name = "CopyItemCheck29"
        Me.CopyItemCheck29.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck29.TabIndex = 31
        Me.CopyItemCheck29.UseVisualStyleBackColor = True
        Me.CopyItemCheck29.Visible = False
        '
        'CopyItemCheck28
        '
        Me.CopyItemCheck28.AutoSize = True
        Me.CopyItemCheck28.Location = New System.Drawing.Point(224, 362)
        Me.CopyItemCheck28.Name = "CopyItemCheck28"
        Me.CopyItemCheck28.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck28.TabIndex = 30
        Me.CopyItemCheck28.UseVisualStyleBackColor = True
        Me.CopyItemCheck28.Visible = False
        '
        'CopyItemCheck27
        '
        Me.CopyItemCheck27.AutoSize = True
        Me.CopyItemCheck27.Location = New System.Drawing.Point(224, 339)
        Me.CopyItemCheck27.Name = "CopyItemCheck27"
        Me.CopyItemCheck27.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck27.TabIndex = 29
        Me.CopyItemCheck27.UseVisualStyleBackColor = True
        Me.CopyItemCheck27.Visible = False
        '
        'CopyItemCheck26
        '
        Me.CopyItemCheck26.AutoSize = True
        Me.CopyItemCheck26.Location = New System.Drawing.Point(224, 316)
        Me.CopyItemCheck26.Name = "CopyItemCheck26"
        Me.CopyItemCheck26.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck26.TabIndex = 28
        Me.CopyItemCheck26.UseVisualStyleBackColor = True
        Me.CopyItemCheck26.Visible = False
        '
        'CopyItemCheck25
        '
        Me.CopyItemCheck25.AutoSize = True
        Me.CopyItemCheck25.Location = New System.Drawing.Point(224, 293)
        Me.CopyItemCheck25.Name = "CopyItemCheck25"
        Me.CopyItemCheck25.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck25.TabIndex = 27
        Me.CopyItemCheck25.UseVisualStyleBackColor = True
        Me.CopyItemCheck25.Visible = False
        '
        'CopyItemCheck24
        '
        Me.CopyItemCheck24.AutoSize = True
        Me.CopyItemCheck24.Location = New System.Drawing.Point(224, 270)
        Me.CopyItemCheck24.Name = "CopyItemCheck24"
        Me.CopyItemCheck24.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck24.TabIndex = 26
        Me.CopyItemCheck24.UseVisualStyleBackColor = True
        Me.CopyItemCheck24.Visible = False
        '
        'CopyItemCheck23
        '
        Me.CopyItemCheck23.AutoSize = True
        Me.CopyItemCheck23.Location = New System.Drawing.Point(224, 247)
        Me.CopyItemCheck23.Name = "CopyItemCheck23"
        Me.CopyItemCheck23.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck23.TabIndex = 25
        Me.CopyItemCheck23.UseVisualStyleBackColor = True
        Me.CopyItemCheck23.Visible = False
        '
        'CopyItemCheck22
        '
        Me.CopyItemCheck22.AutoSize = True
        Me.CopyItemCheck22.Location = New System.Drawing.Point(224, 224)
        Me.CopyItemCheck22.Name = "CopyItemCheck22"
        Me.CopyItemCheck22.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck22.TabIndex = 24
        Me.CopyItemCheck22.UseVisualStyleBackColor = True
        Me.CopyItemCheck22.Visible = False
        '
        'CopyItemCheck21
        '
        Me.CopyItemCheck21.AutoSize = True
        Me.CopyItemCheck21.Location = New System.Drawing.Point(224, 203)
        Me.CopyItemCheck21.Name = "CopyItemCheck21"
        Me.CopyItemCheck21.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck21.TabIndex = 23
        Me.CopyItemCheck21.UseVisualStyleBackColor = True
        Me.CopyItemCheck21.Visible = False
        '
        'CopyItemCheck20
        '
        Me.CopyItemCheck20.AutoSize = True
        Me.CopyItemCheck20.Location = New System.Drawing.Point(224, 180)
        Me.CopyItemCheck20.Name = "CopyItemCheck20"
        Me.CopyItemCheck20.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck20.TabIndex = 22
        Me.CopyItemCheck20.UseVisualStyleBackColor = True
        Me.CopyItemCheck20.Visible = False
        '
        'CopyItemCheck19
        '
        Me.CopyItemCheck19.AutoSize = True
        Me.CopyItemCheck19.Location = New System.Drawing.Point(224, 157)
        Me.CopyItemCheck19.Name = "CopyItemCheck19"
        Me.CopyItemCheck19.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck19.TabIndex = 21
        Me.CopyItemCheck19.UseVisualStyleBackColor = True
        Me.CopyItemCheck19.Visible = False
        '
        'CopyItemCheck18
        '
        Me.CopyItemCheck18.AutoSize = True
        Me.CopyItemCheck18.Location = New System.Drawing.Point(224, 134)
        Me.CopyItemCheck18.Name = "CopyItemCheck18"
        Me.CopyItemCheck18.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck18.TabIndex = 20
        Me.CopyItemCheck18.UseVisualStyleBackColor = True
        Me.CopyItemCheck18.Visible = False
        '
        'CopyItemCheck17
        '
        Me.CopyItemCheck17.AutoSize = True
        Me.CopyItemCheck17.Location = New System.Drawing.Point(224, 111)
        Me.CopyItemCheck17.Name = "CopyItemCheck17"
        Me.CopyItemCheck17.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck17.TabIndex = 19
        Me.CopyItemCheck17.UseVisualStyleBackColor = True
        Me.CopyItemCheck17.Visible = False
        '
        'CopyItemCheck16
        '
        Me.CopyItemCheck16.AutoSize = True
        Me.CopyItemCheck16.Location = New System.Drawing.Point(224, 88)
        Me.CopyItemCheck16.Name = "CopyItemCheck16"
        Me.CopyItemCheck16.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck16.TabIndex = 18
        Me.CopyItemCheck16.UseVisualStyleBackColor = True
        Me.CopyItemCheck16.Visible = False
        '
        'CopyItemCheck15
        '
        Me.CopyItemCheck15.AutoSize = True
        Me.CopyItemCheck15.Location = New System.Drawing.Point(224, 65)
        Me.CopyItemCheck15.Name = "CopyItemCheck15"
        Me.CopyItemCheck15.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck15.TabIndex = 17
        Me.CopyItemCheck15.UseVisualStyleBackColor = True
        Me.CopyItemCheck15.Visible = False
        '
        'CopyItemCheck14
        '
        Me.CopyItemCheck14.AutoSize = True
        Me.CopyItemCheck14.Location = New System.Drawing.Point(14, 362)
        Me.CopyItemCheck14.Name = "CopyItemCheck14"
        Me.CopyItemCheck14.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck14.TabIndex = 16
        Me.CopyItemCheck14.UseVisualStyleBackColor = True
        Me.CopyItemCheck14.Visible = False
        '
        'CopyItemCheck13
        '
        Me.CopyItemCheck13.AutoSize = True
        Me.CopyItemCheck13.Location = New System.Drawing.Point(14, 339)
        Me.CopyItemCheck13.Name = "CopyItemCheck13"
        Me.CopyItemCheck13.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck13.TabIndex = 15
        Me.CopyItemCheck13.UseVisualStyleBackColor = True
        Me.CopyItemCheck13.Visible = False
        '
        'CopyItemCheck12
        '
        Me.CopyItemCheck12.AutoSize = True
        Me.CopyItemCheck12.Location = New System.Drawing.Point(14, 316)
        Me.CopyItemCheck12.Name = "CopyItemCheck12"
        Me.CopyItemCheck12.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck12.TabIndex = 14
        Me.CopyItemCheck12.UseVisualStyleBackColor = True
        Me.CopyItemCheck12.Visible = False
        '
        'CopyItemCheck11
        '
        Me.CopyItemCheck11.AutoSize = True
        Me.CopyItemCheck11.Location = New System.Drawing.Point(14, 293)
        Me.CopyItemCheck11.Name = "CopyItemCheck11"
        Me.CopyItemCheck11.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck11.TabIndex = 13
        Me.CopyItemCheck11.UseVisualStyleBackColor = True
        Me.CopyItemCheck11.Visible = False
        '
        'CopyItemCheck10
        '
        Me.CopyItemCheck10.AutoSize = True
        Me.CopyItemCheck10.Location = New System.Drawing.Point(14, 270)
        Me.CopyItemCheck10.Name = "CopyItemCheck10"
        Me.CopyItemCheck10.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck10.TabIndex = 12
        Me.CopyItemCheck10.UseVisualStyleBackColor = True
        Me.CopyItemCheck10.Visible = False
        '
        'CopyItemCheck9
        '
        Me.CopyItemCheck9.AutoSize = True
        Me.CopyItemCheck9.Location = New System.Drawing.Point(14, 247)
        Me.CopyItemCheck9.Name = "CopyItemCheck9"
        Me.CopyItemCheck9.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck9.TabIndex = 11
        Me.CopyItemCheck9.UseVisualStyleBackColor = True
        Me.CopyItemCheck9.Visible = False
        '
        'CopyItemCheck8
        '
        Me.CopyItemCheck8.AutoSize = True
        Me.CopyItemCheck8.Location = New System.Drawing.Point(14, 224)
        Me.CopyItemCheck8.Name = "CopyItemCheck8"
        Me.CopyItemCheck8.Size = New System.Drawing.Size(15, 14)
        Me.CopyItemCheck8.TabIndex = 10
        Me.CopyItemCheck8.UseVisualStyleBackColor = True
        Me.CopyItemCheck8.Visible = False
        '
        'CopyMstCheck7
        '
        Me.CopyMstCheck7.AutoSize = True
        Me.CopyMstCheck7.Location = New System.Drawing.Point(14, 203)
        Me.CopyMstCheck7.Name = "CopyMstCheck7"
        Me.CopyMstCheck7.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck7.TabIndex = 9
        Me.CopyMstCheck7.UseVisualStyleBackColor = True
        Me.CopyMstCheck7.Visible = False
        '
        'CopyMstCheck6
        '
        Me.CopyMstCheck6.AutoSize = True
        Me.CopyMstCheck6.Location = New System.Drawing.Point(14, 180)
        Me.CopyMstCheck6.Name = "CopyMstCheck6"
        Me.CopyMstCheck6.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck6.TabIndex = 8
        Me.CopyMstCheck6.UseVisualStyleBackColor = True
        Me.CopyMstCheck6.Visible = False
        '
        'CopyMstCheck5
        '
        Me.CopyMstCheck5.AutoSize = True
        Me.CopyMstCheck5.Location = New System.Drawing.Point(14, 157)
        Me.CopyMstCheck5.Name = "CopyMstCheck5"
        Me.CopyMstCheck5.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck5.TabIndex = 7
        Me.CopyMstCheck5.UseVisualStyleBackColor = True
        Me.CopyMstCheck5.Visible = False
        '
        'CopyMstCheck4
        '
        Me.CopyMstCheck4.AutoSize = True
        Me.CopyMstCheck4.Location = New System.Drawing.Point(14, 134)
        Me.CopyMstCheck4.Name = "CopyMstCheck4"
        Me.CopyMstCheck4.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck4.TabIndex = 6
        Me.CopyMstCheck4.UseVisualStyleBackColor = True
        Me.CopyMstCheck4.Visible = False
        '
        'CopyMstCheck3
        '
        Me.CopyMstCheck3.AutoSize = True
        Me.CopyMstCheck3.Location = New System.Drawing.Point(14, 111)
        Me.CopyMstCheck3.Name = "CopyMstCheck3"
        Me.CopyMstCheck3.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck3.TabIndex = 5
        Me.CopyMstCheck3.UseVisualStyleBackColor = True
        Me.CopyMstCheck3.Visible = False
        '
        'CopyMstCheck2
        '
        Me.CopyMstCheck2.AutoSize = True
        Me.CopyMstCheck2.Location = New System.Drawing.Point(14, 88)
        Me.CopyMstCheck2.Name = "CopyMstCheck2"
        Me.CopyMstCheck2.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck2.TabIndex = 4
        Me.CopyMstCheck2.UseVisualStyleBackColor = True
        Me.CopyMstCheck2.Visible = False
        '
        'CopyMstCheck1
        '
        Me.CopyMstCheck1.AutoSize = True
        Me.CopyMstCheck1.Location = New System.Drawing.Point(14, 65)
        Me.CopyMstCheck1.Name = "CopyMstCheck1"
        Me.CopyMstCheck1.Size = New System.Drawing.Size(15, 14)
        Me.CopyMstCheck1.TabIndex = 3
        Me.CopyMstCheck1.UseVisualStyleBackColor = True
        Me.CopyMstCheck1.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(665, 26)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "複写するマスタ、システム管理設定を選択します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択したマスタから参照している他のマスタのチ" &
    "ェックがオフの場合は、システム規定値が設定されます"
        '
        'CompanyAddForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 461)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompanyAddForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.cboCopyKaisya, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompanyPanel.ResumeLayout(False)
        Me.CompanyPanel.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FaxNumberBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KanaNameBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SalesDatePanel.ResumeLayout(False)
        Me.SalesDatePanel.PerformLayout()
        Me.pnlKetaJur.ResumeLayout(False)
        Me.pnlKetaJur.PerformLayout()
        Me.pnlKetaTanka.ResumeLayout(False)
        Me.pnlKetaTanka.PerformLayout()
        Me.pnlKetaSur.ResumeLayout(False)
        Me.pnlKetaSur.PerformLayout()
        CType(Me.txtKessanMd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKessanYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntroductionDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CopyCompanyPanel.ResumeLayout(False)
        Me.CopyCompanyPanel.PerformLayout()
        Me.pnlCopyMst.ResumeLayout(False)
        Me.pnlCopyMst.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
