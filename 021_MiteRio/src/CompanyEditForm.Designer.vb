<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompanyEditForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.txtKozaCd = New Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.lbltKozaCd_Title = New System.Windows.Forms.Label()
        Me.txtTaxInvoiceNo = New Ctl_GcColorText(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtKm = New Ctl_GcColorText(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.btnHanbNdo = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtUrl = New Ctl_GcColorText(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtMail = New Ctl_GcColorText(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFaxno = New Ctl_GcColorText(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTelno = New Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAdr1 = New Ctl_GcColorText(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPostNo = New Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRm = New Ctl_GcColorText(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNm = New Ctl_GcColorText(Me.components)
        Me.lblMode = New System.Windows.Forms.Label()
        Me.txtCd = New Ctl_GcColorText(Me.components)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlKobetuBody.SuspendLayout()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaxInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 393)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        '
        'btnF7
        '
        Me.btnF7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF8.Location = New System.Drawing.Point(292, 3)
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.lblFrmTitle.Text = "会社登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.Label6)
        Me.pnl1.Controls.Add(Me.txtCd)
        Me.pnl1.Controls.Add(Me.lblMode)
        Me.pnl1.Controls.Add(Me.pnlKobetuBody)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 359)
        Me.pnl1.TabIndex = 1
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 365)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 28)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Controls.Add(Me.txtKozaCd)
        Me.pnlKobetuBody.Controls.Add(Me.lbltKozaCd_Title)
        Me.pnlKobetuBody.Controls.Add(Me.lblKozaNm)
        Me.pnlKobetuBody.Controls.Add(Me.txtTaxInvoiceNo)
        Me.pnlKobetuBody.Controls.Add(Me.Label13)
        Me.pnlKobetuBody.Controls.Add(Me.txtKm)
        Me.pnlKobetuBody.Controls.Add(Me.Label12)
        Me.pnlKobetuBody.Controls.Add(Me.lblMntYmd)
        Me.pnlKobetuBody.Controls.Add(Me.Label11)
        Me.pnlKobetuBody.Controls.Add(Me.lblInpman)
        Me.pnlKobetuBody.Controls.Add(Me.lblCnter)
        Me.pnlKobetuBody.Controls.Add(Me.btnHanbNdo)
        Me.pnlKobetuBody.Controls.Add(Me.Label10)
        Me.pnlKobetuBody.Controls.Add(Me.txtUrl)
        Me.pnlKobetuBody.Controls.Add(Me.Label9)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail)
        Me.pnlKobetuBody.Controls.Add(Me.Label8)
        Me.pnlKobetuBody.Controls.Add(Me.txtFaxno)
        Me.pnlKobetuBody.Controls.Add(Me.Label7)
        Me.pnlKobetuBody.Controls.Add(Me.txtTelno)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr2)
        Me.pnlKobetuBody.Controls.Add(Me.Label5)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr1)
        Me.pnlKobetuBody.Controls.Add(Me.Label4)
        Me.pnlKobetuBody.Controls.Add(Me.txtPostNo)
        Me.pnlKobetuBody.Controls.Add(Me.Label3)
        Me.pnlKobetuBody.Controls.Add(Me.Label2)
        Me.pnlKobetuBody.Controls.Add(Me.txtRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label1)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm)
        Me.pnlKobetuBody.Location = New System.Drawing.Point(13, 41)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Size = New System.Drawing.Size(766, 283)
        Me.pnlKobetuBody.TabIndex = 1
        '
        'txtKozaCd
        '
        Me.txtKozaCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKozaCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKozaCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtKozaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKozaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKozaCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKozaCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKozaCd.Format = "Aa9"
        Me.txtKozaCd.HighlightText = True
        Me.txtKozaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKozaCd.Location = New System.Drawing.Point(109, 228)
        Me.txtKozaCd.MaxLength = 4
        Me.txtKozaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKozaCd.Name = "txtKozaCd"
        Me.txtKozaCd.orgInvalidCdClear = True
        Me.txtKozaCd.orgLabelNm1 = Me.lblKozaNm
        Me.txtKozaCd.orgLabelNm2 = Nothing
        Me.txtKozaCd.orgLabelRm = Nothing
        Me.txtKozaCd.orgNeedKeyDownSansyo = True
        Me.txtKozaCd.orgNeedValidCheck = True
        Me.txtKozaCd.orgNeedZaikoYou = False
        Me.txtKozaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKozaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtKozaCd.Size = New System.Drawing.Size(80, 19)
        Me.txtKozaCd.TabIndex = 11
        Me.txtKozaCd.Text = "1234"
        '
        'lblKozaNm
        '
        Me.lblKozaNm.AutoSize = True
        Me.lblKozaNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKozaNm.Location = New System.Drawing.Point(195, 231)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(217, 13)
        Me.lblKozaNm.TabIndex = 200
        Me.lblKozaNm.Text = "口座名４５６７８９０１２３４５"
        Me.lblKozaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltKozaCd_Title
        '
        Me.lbltKozaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lbltKozaCd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbltKozaCd_Title.ForeColor = System.Drawing.Color.Black
        Me.lbltKozaCd_Title.Location = New System.Drawing.Point(14, 228)
        Me.lbltKozaCd_Title.Name = "lbltKozaCd_Title"
        Me.lbltKozaCd_Title.Size = New System.Drawing.Size(95, 19)
        Me.lbltKozaCd_Title.TabIndex = 199
        Me.lbltKozaCd_Title.Text = "振替依頼口座"
        Me.lbltKozaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTaxInvoiceNo
        '
        Me.txtTaxInvoiceNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTaxInvoiceNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTaxInvoiceNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTaxInvoiceNo.DropDown.AllowDrop = False
        Me.txtTaxInvoiceNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTaxInvoiceNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTaxInvoiceNo.Format = "9#Aa"
        Me.txtTaxInvoiceNo.HighlightText = True
        Me.txtTaxInvoiceNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTaxInvoiceNo.Location = New System.Drawing.Point(354, 66)
        Me.txtTaxInvoiceNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTaxInvoiceNo.Name = "txtTaxInvoiceNo"
        Me.txtTaxInvoiceNo.Size = New System.Drawing.Size(150, 19)
        Me.txtTaxInvoiceNo.TabIndex = 4
        Me.txtTaxInvoiceNo.Text = "XXXXXXXXXQXXXXXXXXXE"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(191, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(163, 19)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "(適格請求書)登録番号"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKm
        '
        Me.txtKm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKm.DropDown.AllowDrop = False
        Me.txtKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKm.HighlightText = True
        Me.txtKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKm.Location = New System.Drawing.Point(109, 39)
        Me.txtKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(301, 19)
        Me.txtKm.TabIndex = 2
        Me.txtKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(196, 264)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "更新日時"
        '
        'lblMntYmd
        '
        Me.lblMntYmd.AutoSize = True
        Me.lblMntYmd.Location = New System.Drawing.Point(270, 264)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(49, 13)
        Me.lblMntYmd.TabIndex = 20
        Me.lblMntYmd.Text = "Label6"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 264)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "登録担当者"
        '
        'lblInpman
        '
        Me.lblInpman.AutoSize = True
        Me.lblInpman.Location = New System.Drawing.Point(111, 264)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(49, 13)
        Me.lblInpman.TabIndex = 20
        Me.lblInpman.Text = "Label6"
        '
        'lblCnter
        '
        Me.lblCnter.AutoSize = True
        Me.lblCnter.Location = New System.Drawing.Point(441, 264)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(63, 13)
        Me.lblCnter.TabIndex = 20
        Me.lblCnter.Text = "更新回数"
        Me.lblCnter.Visible = False
        '
        'btnHanbNdo
        '
        Me.btnHanbNdo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHanbNdo.ForeColor = System.Drawing.Color.White
        Me.btnHanbNdo.Location = New System.Drawing.Point(544, 244)
        Me.btnHanbNdo.Name = "btnHanbNdo"
        Me.btnHanbNdo.Size = New System.Drawing.Size(147, 33)
        Me.btnHanbNdo.TabIndex = 21
        Me.btnHanbNdo.Text = "販売年度情報(F1)"
        Me.btnHanbNdo.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(13, 201)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 19)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "URL"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtUrl.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtUrl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUrl.DropDown.AllowDrop = False
        Me.txtUrl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUrl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtUrl.Format = "aA9#@"
        Me.txtUrl.HighlightText = True
        Me.txtUrl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUrl.Location = New System.Drawing.Point(109, 201)
        Me.txtUrl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(362, 19)
        Me.txtUrl.TabIndex = 10
        Me.txtUrl.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(13, 174)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 19)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "メール"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMail
        '
        Me.txtMail.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtMail.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtMail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail.DropDown.AllowDrop = False
        Me.txtMail.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtMail.Format = "aA9#@"
        Me.txtMail.HighlightText = True
        Me.txtMail.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMail.Location = New System.Drawing.Point(109, 174)
        Me.txtMail.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(362, 19)
        Me.txtMail.TabIndex = 9
        Me.txtMail.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(13, 147)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 19)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "FAX"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFaxno
        '
        Me.txtFaxno.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFaxno.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFaxno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxno.DropDown.AllowDrop = False
        Me.txtFaxno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxno.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFaxno.HighlightText = True
        Me.txtFaxno.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFaxno.Location = New System.Drawing.Point(109, 147)
        Me.txtFaxno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFaxno.Name = "txtFaxno"
        Me.txtFaxno.Size = New System.Drawing.Size(116, 19)
        Me.txtFaxno.TabIndex = 8
        Me.txtFaxno.Text = "12345678901234"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(13, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 19)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "電話番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTelno
        '
        Me.txtTelno.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTelno.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTelno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelno.DropDown.AllowDrop = False
        Me.txtTelno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelno.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTelno.Format = "9#"
        Me.txtTelno.HighlightText = True
        Me.txtTelno.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTelno.Location = New System.Drawing.Point(109, 120)
        Me.txtTelno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Size = New System.Drawing.Size(116, 19)
        Me.txtTelno.TabIndex = 7
        Me.txtTelno.Text = "12345678901234"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtAdr2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DropDown.AllowDrop = False
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.Location = New System.Drawing.Point(338, 93)
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(222, 19)
        Me.txtAdr2.TabIndex = 6
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(13, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 19)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "住所"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtAdr1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DropDown.AllowDrop = False
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.Location = New System.Drawing.Point(109, 93)
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(222, 19)
        Me.txtAdr1.TabIndex = 5
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(13, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "郵便番号"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtPostNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtPostNo.Format = "9#"
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPostNo.Location = New System.Drawing.Point(109, 66)
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(75, 19)
        Me.txtPostNo.TabIndex = 3
        Me.txtPostNo.Text = "123-4567"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(14, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 19)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "会社カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(417, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "会社略名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtRm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtRm.HighlightText = True
        Me.txtRm.Location = New System.Drawing.Point(512, 12)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(84, 19)
        Me.txtRm.TabIndex = 1
        Me.txtRm.Text = "ＫＫＫＫＱ"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "会社名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNm
        '
        Me.txtNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm.DropDown.AllowDrop = False
        Me.txtNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNm.HighlightText = True
        Me.txtNm.Location = New System.Drawing.Point(109, 12)
        Me.txtNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm.Name = "txtNm"
        Me.txtNm.Size = New System.Drawing.Size(301, 19)
        Me.txtNm.TabIndex = 0
        Me.txtNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(26, 17)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 17)
        Me.lblMode.TabIndex = 0
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(106, 16)
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Size = New System.Drawing.Size(57, 19)
        Me.txtCd.TabIndex = 2
        Me.txtCd.Text = "0001"
        '
        'bgWorkerKousin
        '
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(196, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(371, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "登録済みの会社コードを指定すると修正モードになります"
        '
        'CompanyEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 435)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M02_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.pnlKobetuBody.PerformLayout()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaxInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSetumei As System.Windows.Forms.Label        '項目の説明
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel        '項目説明欄用
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txtNm As Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKm As Ctl_GcColorText
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFaxno As Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTelno As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUrl As Ctl_GcColorText
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMail As Ctl_GcColorText
    Friend WithEvents btnHanbNdo As System.Windows.Forms.Button
    Friend WithEvents txtCd As Ctl_GcColorText
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtTaxInvoiceNo As Ctl_GcColorText
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtKozaCd As Ctl_GcCdBox
    Friend WithEvents lblKozaNm As Label
    Friend WithEvents lbltKozaCd_Title As Label
End Class
