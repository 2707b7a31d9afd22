Partial Class BannerProductSearchForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BannerProductSearchForm))
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRmFr = New System.Windows.Forms.Label()
        Me.lblJyuNoKara = New System.Windows.Forms.Label()
        Me.lblJyuNoTitle = New System.Windows.Forms.Label()
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.lblTokBnrNm1 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd5 = New Ctl_GcCdBox(Me.components)
        Me.txtHinKbn5 = New Ctl_GcColorText(Me.components)
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd4 = New Ctl_GcCdBox(Me.components)
        Me.txtHinKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.txtHinKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn1 = New Ctl_GcColorText(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm3 = New System.Windows.Forms.Label()
        Me.txtSirskKbn5 = New Ctl_GcColorText(Me.components)
        Me.txtSirBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.lblSirBnrNm1 = New System.Windows.Forms.Label()
        Me.txtSirBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.lblSirBnrNm2 = New System.Windows.Forms.Label()
        Me.txtSirBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.lblSirBnrNm3 = New System.Windows.Forms.Label()
        Me.txtSirBnrCd4 = New Ctl_GcCdBox(Me.components)
        Me.lblSirBnrNm4 = New System.Windows.Forms.Label()
        Me.txtSirBnrCd5 = New Ctl_GcCdBox(Me.components)
        Me.lblSirBnrNm5 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm4 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSirskKbn4 = New Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtSirskKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtSirskKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtSirskKbn2 = New Ctl_GcColorText(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTokskKbn5 = New Ctl_GcColorText(Me.components)
        Me.txtTokBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.txtTokBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.lblTokBnrNm2 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd4 = New Ctl_GcCdBox(Me.components)
        Me.lblTokBnrNm4 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.lblTokBnrNm3 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd5 = New Ctl_GcCdBox(Me.components)
        Me.lblTokBnrNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn1 = New Ctl_GcColorText(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHtuNoFr = New Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtHtuNoTo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtDenNoFr = New Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtDenNoTo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtJyuNoFr = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtJyuNoTo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.txtTanCdTo = New Ctl_GcCdBox(Me.components)
        Me.lblTanRmTo = New System.Windows.Forms.Label()
        Me.txtTanCdFr = New Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHtuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHtuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(14, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "伝票No"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(194, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "～"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(14, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(109, 19)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "伝票の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRmFr
        '
        Me.lblTanRmFr.AutoSize = True
        Me.lblTanRmFr.Location = New System.Drawing.Point(180, 51)
        Me.lblTanRmFr.Name = "lblTanRmFr"
        Me.lblTanRmFr.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRmFr.TabIndex = 8
        Me.lblTanRmFr.Text = "担当略名"
        '
        'lblJyuNoKara
        '
        Me.lblJyuNoKara.AutoSize = True
        Me.lblJyuNoKara.Location = New System.Drawing.Point(503, 29)
        Me.lblJyuNoKara.Name = "lblJyuNoKara"
        Me.lblJyuNoKara.Size = New System.Drawing.Size(21, 13)
        Me.lblJyuNoKara.TabIndex = 26
        Me.lblJyuNoKara.Text = "～"
        Me.lblJyuNoKara.Visible = False
        '
        'lblJyuNoTitle
        '
        Me.lblJyuNoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNoTitle.Location = New System.Drawing.Point(323, 26)
        Me.lblJyuNoTitle.Name = "lblJyuNoTitle"
        Me.lblJyuNoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblJyuNoTitle.TabIndex = 23
        Me.lblJyuNoTitle.Text = "受注No"
        Me.lblJyuNoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJyuNoTitle.Visible = False
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(353, 61)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 25
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(569, 41)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 24
        Me.lblHinBnrNm3.Text = "商品分類名１２３４５"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(140, 41)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "商品分類名１２３４５"
        '
        'lblTokBnrNm1
        '
        Me.lblTokBnrNm1.AutoSize = True
        Me.lblTokBnrNm1.Location = New System.Drawing.Point(140, 41)
        Me.lblTokBnrNm1.Name = "lblTokBnrNm1"
        Me.lblTokBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm1.TabIndex = 12
        Me.lblTokBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(549, 19)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 9
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(549, 19)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 9
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(427, 19)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 9
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(427, 19)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 9
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(312, 19)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 9
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(312, 19)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 9
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(197, 19)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 9
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(197, 19)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 9
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(89, 19)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 7
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(89, 19)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 7
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(6, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "得意先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(6, 38)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(77, 19)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "得意先分類"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(6, 38)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 19)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "商品分類"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(6, 16)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 19)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlPrinter
        '
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Location = New System.Drawing.Point(5, 356)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(736, 40)
        Me.pnlPrinter.TabIndex = 1
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(573, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(472, 9)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.GroupBox3)
        Me.pnlTudo.Controls.Add(Me.GroupBox2)
        Me.pnlTudo.Controls.Add(Me.GroupBox1)
        Me.pnlTudo.Controls.Add(Me.Label7)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.Label10)
        Me.pnlTudo.Controls.Add(Me.txtHtuNoFr)
        Me.pnlTudo.Controls.Add(Me.Label12)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.txtHtuNoTo)
        Me.pnlTudo.Controls.Add(Me.lblJyuNoKara)
        Me.pnlTudo.Controls.Add(Me.txtDenNoFr)
        Me.pnlTudo.Controls.Add(Me.txtDenNoTo)
        Me.pnlTudo.Controls.Add(Me.lblJyuNoTitle)
        Me.pnlTudo.Controls.Add(Me.txtJyuNoFr)
        Me.pnlTudo.Controls.Add(Me.txtJyuNoTo)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Controls.Add(Me.txtTanCdTo)
        Me.pnlTudo.Controls.Add(Me.lblTanRmTo)
        Me.pnlTudo.Controls.Add(Me.txtTanCdFr)
        Me.pnlTudo.Controls.Add(Me.Label8)
        Me.pnlTudo.Controls.Add(Me.Label6)
        Me.pnlTudo.Controls.Add(Me.lblTanRmFr)
        Me.pnlTudo.Location = New System.Drawing.Point(5, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(736, 347)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.lblHinKbnNm1)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm6)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd1)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm5)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd2)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd6)
        Me.GroupBox3.Controls.Add(Me.lblHinKbnNm2)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd5)
        Me.GroupBox3.Controls.Add(Me.txtHinKbn5)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm4)
        Me.GroupBox3.Controls.Add(Me.lblHinKbnNm3)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm3)
        Me.GroupBox3.Controls.Add(Me.txtHinKbn4)
        Me.GroupBox3.Controls.Add(Me.lblHinKbnNm4)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd4)
        Me.GroupBox3.Controls.Add(Me.txtHinKbn3)
        Me.GroupBox3.Controls.Add(Me.txtHinBnrCd3)
        Me.GroupBox3.Controls.Add(Me.lblHinKbnNm5)
        Me.GroupBox3.Controls.Add(Me.txtHinKbn2)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm1)
        Me.GroupBox3.Controls.Add(Me.lblHinBnrNm2)
        Me.GroupBox3.Controls.Add(Me.txtHinKbn1)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 257)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(723, 82)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "商品"
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(569, 61)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 25
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(83, 38)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 5
        Me.txtHinBnrCd1.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(294, 38)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 6
        Me.txtHinBnrCd2.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(353, 41)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 12
        Me.lblHinBnrNm2.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(510, 58)
        Me.txtHinBnrCd6.MaxLength = 4
        Me.txtHinBnrCd6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.orgInvalidCdClear = True
        Me.txtHinBnrCd6.orgLabelNm1 = Nothing
        Me.txtHinBnrCd6.orgLabelNm2 = Nothing
        Me.txtHinBnrCd6.orgLabelRm = Me.lblHinBnrNm6
        Me.txtHinBnrCd6.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd6.orgNeedValidCheck = True
        Me.txtHinBnrCd6.orgNeedZaikoYou = False
        Me.txtHinBnrCd6.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd6.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd6.TabIndex = 10
        Me.txtHinBnrCd6.Text = "1234"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(294, 58)
        Me.txtHinBnrCd5.MaxLength = 4
        Me.txtHinBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.orgInvalidCdClear = True
        Me.txtHinBnrCd5.orgLabelNm1 = Nothing
        Me.txtHinBnrCd5.orgLabelNm2 = Nothing
        Me.txtHinBnrCd5.orgLabelRm = Me.lblHinBnrNm5
        Me.txtHinBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd5.orgNeedValidCheck = True
        Me.txtHinBnrCd5.orgNeedZaikoYou = False
        Me.txtHinBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd5.TabIndex = 9
        Me.txtHinBnrCd5.Text = "1234"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.DropDown.AllowDrop = False
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(632, 16)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 4
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(140, 61)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm4.TabIndex = 24
        Me.lblHinBnrNm4.Text = "商品分類名１２３４５"
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.DropDown.AllowDrop = False
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(510, 16)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 3
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(83, 58)
        Me.txtHinBnrCd4.MaxLength = 4
        Me.txtHinBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.orgInvalidCdClear = True
        Me.txtHinBnrCd4.orgLabelNm1 = Nothing
        Me.txtHinBnrCd4.orgLabelNm2 = Nothing
        Me.txtHinBnrCd4.orgLabelRm = Me.lblHinBnrNm4
        Me.txtHinBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd4.orgNeedValidCheck = True
        Me.txtHinBnrCd4.orgNeedZaikoYou = False
        Me.txtHinBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd4.TabIndex = 8
        Me.txtHinBnrCd4.Text = "1234"
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.DropDown.AllowDrop = False
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(391, 16)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 2
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(510, 38)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 7
        Me.txtHinBnrCd3.Text = "1234"
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.DropDown.AllowDrop = False
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(277, 16)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 1
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.DropDown.AllowDrop = False
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(167, 16)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.lblSirskKbnNm3)
        Me.GroupBox2.Controls.Add(Me.txtSirskKbn5)
        Me.GroupBox2.Controls.Add(Me.txtSirBnrCd1)
        Me.GroupBox2.Controls.Add(Me.txtSirBnrCd2)
        Me.GroupBox2.Controls.Add(Me.txtSirBnrCd3)
        Me.GroupBox2.Controls.Add(Me.txtSirBnrCd4)
        Me.GroupBox2.Controls.Add(Me.txtSirBnrCd5)
        Me.GroupBox2.Controls.Add(Me.lblSirskKbnNm4)
        Me.GroupBox2.Controls.Add(Me.lblSirskKbnNm2)
        Me.GroupBox2.Controls.Add(Me.lblSirskKbnNm1)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtSirskKbn4)
        Me.GroupBox2.Controls.Add(Me.lblSirskKbnNm5)
        Me.GroupBox2.Controls.Add(Me.txtSirskKbn3)
        Me.GroupBox2.Controls.Add(Me.lblSirBnrNm1)
        Me.GroupBox2.Controls.Add(Me.lblSirBnrNm2)
        Me.GroupBox2.Controls.Add(Me.lblSirBnrNm3)
        Me.GroupBox2.Controls.Add(Me.lblSirBnrNm4)
        Me.GroupBox2.Controls.Add(Me.lblSirBnrNm5)
        Me.GroupBox2.Controls.Add(Me.txtSirskKbn1)
        Me.GroupBox2.Controls.Add(Me.txtSirskKbn2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 170)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(723, 79)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "仕入先の条件指定は対象伝票が発注、仕入の場合のみ有効です"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(6, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(77, 19)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "仕入先区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(312, 19)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 9
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.DropDown.AllowDrop = False
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn5.Location = New System.Drawing.Point(632, 16)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 4
        '
        'txtSirBnrCd1
        '
        Me.txtSirBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd1.Format = "Aa9#"
        Me.txtSirBnrCd1.HighlightText = True
        Me.txtSirBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd1.Location = New System.Drawing.Point(83, 38)
        Me.txtSirBnrCd1.MaxLength = 4
        Me.txtSirBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd1.Name = "txtSirBnrCd1"
        Me.txtSirBnrCd1.orgInvalidCdClear = True
        Me.txtSirBnrCd1.orgLabelNm1 = Nothing
        Me.txtSirBnrCd1.orgLabelNm2 = Nothing
        Me.txtSirBnrCd1.orgLabelRm = Me.lblSirBnrNm1
        Me.txtSirBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd1.orgNeedValidCheck = True
        Me.txtSirBnrCd1.orgNeedZaikoYou = False
        Me.txtSirBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtSirBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd1.TabIndex = 5
        Me.txtSirBnrCd1.Text = "1234"
        '
        'lblSirBnrNm1
        '
        Me.lblSirBnrNm1.AutoSize = True
        Me.lblSirBnrNm1.Location = New System.Drawing.Point(140, 41)
        Me.lblSirBnrNm1.Name = "lblSirBnrNm1"
        Me.lblSirBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm1.TabIndex = 12
        Me.lblSirBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd2
        '
        Me.txtSirBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd2.Format = "Aa9#"
        Me.txtSirBnrCd2.HighlightText = True
        Me.txtSirBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd2.Location = New System.Drawing.Point(294, 38)
        Me.txtSirBnrCd2.MaxLength = 4
        Me.txtSirBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd2.Name = "txtSirBnrCd2"
        Me.txtSirBnrCd2.orgInvalidCdClear = True
        Me.txtSirBnrCd2.orgLabelNm1 = Nothing
        Me.txtSirBnrCd2.orgLabelNm2 = Nothing
        Me.txtSirBnrCd2.orgLabelRm = Me.lblSirBnrNm2
        Me.txtSirBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd2.orgNeedValidCheck = True
        Me.txtSirBnrCd2.orgNeedZaikoYou = False
        Me.txtSirBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.txtSirBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd2.TabIndex = 6
        Me.txtSirBnrCd2.Text = "1234"
        '
        'lblSirBnrNm2
        '
        Me.lblSirBnrNm2.AutoSize = True
        Me.lblSirBnrNm2.Location = New System.Drawing.Point(353, 41)
        Me.lblSirBnrNm2.Name = "lblSirBnrNm2"
        Me.lblSirBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm2.TabIndex = 12
        Me.lblSirBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd3
        '
        Me.txtSirBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd3.Format = "Aa9#"
        Me.txtSirBnrCd3.HighlightText = True
        Me.txtSirBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd3.Location = New System.Drawing.Point(510, 38)
        Me.txtSirBnrCd3.MaxLength = 4
        Me.txtSirBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd3.Name = "txtSirBnrCd3"
        Me.txtSirBnrCd3.orgInvalidCdClear = True
        Me.txtSirBnrCd3.orgLabelNm1 = Nothing
        Me.txtSirBnrCd3.orgLabelNm2 = Nothing
        Me.txtSirBnrCd3.orgLabelRm = Me.lblSirBnrNm3
        Me.txtSirBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd3.orgNeedValidCheck = True
        Me.txtSirBnrCd3.orgNeedZaikoYou = False
        Me.txtSirBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.txtSirBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd3.TabIndex = 7
        Me.txtSirBnrCd3.Text = "1234"
        '
        'lblSirBnrNm3
        '
        Me.lblSirBnrNm3.AutoSize = True
        Me.lblSirBnrNm3.Location = New System.Drawing.Point(569, 41)
        Me.lblSirBnrNm3.Name = "lblSirBnrNm3"
        Me.lblSirBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm3.TabIndex = 12
        Me.lblSirBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd4
        '
        Me.txtSirBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd4.Format = "Aa9#"
        Me.txtSirBnrCd4.HighlightText = True
        Me.txtSirBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd4.Location = New System.Drawing.Point(83, 57)
        Me.txtSirBnrCd4.MaxLength = 4
        Me.txtSirBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd4.Name = "txtSirBnrCd4"
        Me.txtSirBnrCd4.orgInvalidCdClear = True
        Me.txtSirBnrCd4.orgLabelNm1 = Nothing
        Me.txtSirBnrCd4.orgLabelNm2 = Nothing
        Me.txtSirBnrCd4.orgLabelRm = Me.lblSirBnrNm4
        Me.txtSirBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd4.orgNeedValidCheck = True
        Me.txtSirBnrCd4.orgNeedZaikoYou = False
        Me.txtSirBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.txtSirBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd4.TabIndex = 8
        Me.txtSirBnrCd4.Text = "1234"
        '
        'lblSirBnrNm4
        '
        Me.lblSirBnrNm4.AutoSize = True
        Me.lblSirBnrNm4.Location = New System.Drawing.Point(140, 60)
        Me.lblSirBnrNm4.Name = "lblSirBnrNm4"
        Me.lblSirBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm4.TabIndex = 12
        Me.lblSirBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirBnrCd5
        '
        Me.txtSirBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd5.Format = "Aa9#"
        Me.txtSirBnrCd5.HighlightText = True
        Me.txtSirBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd5.Location = New System.Drawing.Point(294, 57)
        Me.txtSirBnrCd5.MaxLength = 4
        Me.txtSirBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd5.Name = "txtSirBnrCd5"
        Me.txtSirBnrCd5.orgInvalidCdClear = True
        Me.txtSirBnrCd5.orgLabelNm1 = Nothing
        Me.txtSirBnrCd5.orgLabelNm2 = Nothing
        Me.txtSirBnrCd5.orgLabelRm = Me.lblSirBnrNm5
        Me.txtSirBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd5.orgNeedValidCheck = True
        Me.txtSirBnrCd5.orgNeedZaikoYou = False
        Me.txtSirBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.txtSirBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd5.TabIndex = 9
        Me.txtSirBnrCd5.Text = "1234"
        '
        'lblSirBnrNm5
        '
        Me.lblSirBnrNm5.AutoSize = True
        Me.lblSirBnrNm5.Location = New System.Drawing.Point(353, 60)
        Me.lblSirBnrNm5.Name = "lblSirBnrNm5"
        Me.lblSirBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm5.TabIndex = 12
        Me.lblSirBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(427, 19)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 9
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(197, 19)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 9
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(89, 19)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 7
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(6, 38)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 19)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "仕入先分類"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.DropDown.AllowDrop = False
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn4.Location = New System.Drawing.Point(510, 16)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn4.TabIndex = 3
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(549, 19)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 9
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.DropDown.AllowDrop = False
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn3.Location = New System.Drawing.Point(391, 16)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 2
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.DropDown.AllowDrop = False
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn1.Location = New System.Drawing.Point(167, 16)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn1.TabIndex = 0
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.DropDown.AllowDrop = False
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn2.Location = New System.Drawing.Point(277, 16)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.lblTokskKbnNm3)
        Me.GroupBox1.Controls.Add(Me.txtTokskKbn5)
        Me.GroupBox1.Controls.Add(Me.txtTokBnrCd1)
        Me.GroupBox1.Controls.Add(Me.txtTokBnrCd2)
        Me.GroupBox1.Controls.Add(Me.txtTokBnrCd4)
        Me.GroupBox1.Controls.Add(Me.txtTokBnrCd3)
        Me.GroupBox1.Controls.Add(Me.txtTokBnrCd5)
        Me.GroupBox1.Controls.Add(Me.lblTokskKbnNm4)
        Me.GroupBox1.Controls.Add(Me.lblTokskKbnNm2)
        Me.GroupBox1.Controls.Add(Me.lblTokskKbnNm1)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.txtTokskKbn4)
        Me.GroupBox1.Controls.Add(Me.lblTokskKbnNm5)
        Me.GroupBox1.Controls.Add(Me.txtTokskKbn3)
        Me.GroupBox1.Controls.Add(Me.lblTokBnrNm1)
        Me.GroupBox1.Controls.Add(Me.lblTokBnrNm2)
        Me.GroupBox1.Controls.Add(Me.lblTokBnrNm4)
        Me.GroupBox1.Controls.Add(Me.lblTokBnrNm3)
        Me.GroupBox1.Controls.Add(Me.lblTokBnrNm5)
        Me.GroupBox1.Controls.Add(Me.txtTokskKbn2)
        Me.GroupBox1.Controls.Add(Me.txtTokskKbn1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(723, 81)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "得意先の条件指定は対象伝票が受注、売上の場合のみ有効です"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(632, 16)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 4
        '
        'txtTokBnrCd1
        '
        Me.txtTokBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd1.Format = "Aa9#"
        Me.txtTokBnrCd1.HighlightText = True
        Me.txtTokBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd1.Location = New System.Drawing.Point(83, 38)
        Me.txtTokBnrCd1.MaxLength = 4
        Me.txtTokBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd1.Name = "txtTokBnrCd1"
        Me.txtTokBnrCd1.orgInvalidCdClear = True
        Me.txtTokBnrCd1.orgLabelNm1 = Nothing
        Me.txtTokBnrCd1.orgLabelNm2 = Nothing
        Me.txtTokBnrCd1.orgLabelRm = Me.lblTokBnrNm1
        Me.txtTokBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd1.orgNeedValidCheck = True
        Me.txtTokBnrCd1.orgNeedZaikoYou = False
        Me.txtTokBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd1.TabIndex = 5
        Me.txtTokBnrCd1.Text = "1234"
        '
        'txtTokBnrCd2
        '
        Me.txtTokBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd2.Format = "Aa9#"
        Me.txtTokBnrCd2.HighlightText = True
        Me.txtTokBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd2.Location = New System.Drawing.Point(294, 38)
        Me.txtTokBnrCd2.MaxLength = 4
        Me.txtTokBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd2.Name = "txtTokBnrCd2"
        Me.txtTokBnrCd2.orgInvalidCdClear = True
        Me.txtTokBnrCd2.orgLabelNm1 = Nothing
        Me.txtTokBnrCd2.orgLabelNm2 = Nothing
        Me.txtTokBnrCd2.orgLabelRm = Me.lblTokBnrNm2
        Me.txtTokBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd2.orgNeedValidCheck = True
        Me.txtTokBnrCd2.orgNeedZaikoYou = False
        Me.txtTokBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr2
        Me.txtTokBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd2.TabIndex = 6
        Me.txtTokBnrCd2.Text = "1234"
        '
        'lblTokBnrNm2
        '
        Me.lblTokBnrNm2.AutoSize = True
        Me.lblTokBnrNm2.Location = New System.Drawing.Point(353, 41)
        Me.lblTokBnrNm2.Name = "lblTokBnrNm2"
        Me.lblTokBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm2.TabIndex = 12
        Me.lblTokBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd4
        '
        Me.txtTokBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd4.Format = "Aa9#"
        Me.txtTokBnrCd4.HighlightText = True
        Me.txtTokBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd4.Location = New System.Drawing.Point(83, 56)
        Me.txtTokBnrCd4.MaxLength = 4
        Me.txtTokBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd4.Name = "txtTokBnrCd4"
        Me.txtTokBnrCd4.orgInvalidCdClear = True
        Me.txtTokBnrCd4.orgLabelNm1 = Nothing
        Me.txtTokBnrCd4.orgLabelNm2 = Nothing
        Me.txtTokBnrCd4.orgLabelRm = Me.lblTokBnrNm4
        Me.txtTokBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd4.orgNeedValidCheck = True
        Me.txtTokBnrCd4.orgNeedZaikoYou = False
        Me.txtTokBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr4
        Me.txtTokBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd4.TabIndex = 8
        Me.txtTokBnrCd4.Text = "1234"
        '
        'lblTokBnrNm4
        '
        Me.lblTokBnrNm4.AutoSize = True
        Me.lblTokBnrNm4.Location = New System.Drawing.Point(140, 59)
        Me.lblTokBnrNm4.Name = "lblTokBnrNm4"
        Me.lblTokBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm4.TabIndex = 12
        Me.lblTokBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd3
        '
        Me.txtTokBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd3.Format = "Aa9#"
        Me.txtTokBnrCd3.HighlightText = True
        Me.txtTokBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd3.Location = New System.Drawing.Point(510, 38)
        Me.txtTokBnrCd3.MaxLength = 4
        Me.txtTokBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd3.Name = "txtTokBnrCd3"
        Me.txtTokBnrCd3.orgInvalidCdClear = True
        Me.txtTokBnrCd3.orgLabelNm1 = Nothing
        Me.txtTokBnrCd3.orgLabelNm2 = Nothing
        Me.txtTokBnrCd3.orgLabelRm = Me.lblTokBnrNm3
        Me.txtTokBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd3.orgNeedValidCheck = True
        Me.txtTokBnrCd3.orgNeedZaikoYou = False
        Me.txtTokBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr3
        Me.txtTokBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd3.TabIndex = 7
        Me.txtTokBnrCd3.Text = "1234"
        '
        'lblTokBnrNm3
        '
        Me.lblTokBnrNm3.AutoSize = True
        Me.lblTokBnrNm3.Location = New System.Drawing.Point(569, 41)
        Me.lblTokBnrNm3.Name = "lblTokBnrNm3"
        Me.lblTokBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm3.TabIndex = 12
        Me.lblTokBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd5
        '
        Me.txtTokBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd5.Format = "Aa9#"
        Me.txtTokBnrCd5.HighlightText = True
        Me.txtTokBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd5.Location = New System.Drawing.Point(294, 56)
        Me.txtTokBnrCd5.MaxLength = 4
        Me.txtTokBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd5.Name = "txtTokBnrCd5"
        Me.txtTokBnrCd5.orgInvalidCdClear = True
        Me.txtTokBnrCd5.orgLabelNm1 = Nothing
        Me.txtTokBnrCd5.orgLabelNm2 = Nothing
        Me.txtTokBnrCd5.orgLabelRm = Me.lblTokBnrNm5
        Me.txtTokBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd5.orgNeedValidCheck = True
        Me.txtTokBnrCd5.orgNeedZaikoYou = False
        Me.txtTokBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr5
        Me.txtTokBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd5.TabIndex = 9
        Me.txtTokBnrCd5.Text = "1234"
        '
        'lblTokBnrNm5
        '
        Me.lblTokBnrNm5.AutoSize = True
        Me.lblTokBnrNm5.Location = New System.Drawing.Point(353, 59)
        Me.lblTokBnrNm5.Name = "lblTokBnrNm5"
        Me.lblTokBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm5.TabIndex = 12
        Me.lblTokBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(510, 16)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 3
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(391, 16)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 2
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(277, 16)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 1
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(167, 16)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(255, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "～"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(822, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "～"
        Me.Label2.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(642, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "発注No"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'txtHtuNoFr
        '
        Me.txtHtuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtHtuNoFr.BackColor = System.Drawing.Color.White
        Me.txtHtuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtHtuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHtuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHtuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtHtuNoFr.Format = "Aa9"
        Me.txtHtuNoFr.HighlightText = True
        Me.txtHtuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNoFr.Location = New System.Drawing.Point(719, 26)
        Me.txtHtuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHtuNoFr.Name = "txtHtuNoFr"
        Me.txtHtuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtHtuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHtuNoFr.TabIndex = 2
        Me.txtHtuNoFr.Text = "123456789"
        Me.txtHtuNoFr.Visible = False
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'txtHtuNoTo
        '
        Me.txtHtuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtHtuNoTo.BackColor = System.Drawing.Color.White
        Me.txtHtuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtHtuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHtuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHtuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtHtuNoTo.Format = "Aa9"
        Me.txtHtuNoTo.HighlightText = True
        Me.txtHtuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNoTo.Location = New System.Drawing.Point(846, 43)
        Me.txtHtuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHtuNoTo.Name = "txtHtuNoTo"
        Me.txtHtuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtHtuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtHtuNoTo.TabIndex = 3
        Me.txtHtuNoTo.Text = "123456789"
        Me.txtHtuNoTo.Visible = False
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoFr.BackColor = System.Drawing.Color.White
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoFr.Format = "9"
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoFr.Location = New System.Drawing.Point(91, 26)
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtDenNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoFr.TabIndex = 4
        Me.txtDenNoFr.Text = "123456789"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoTo.BackColor = System.Drawing.Color.White
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoTo.Format = "9"
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoTo.Location = New System.Drawing.Point(218, 26)
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtDenNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoTo.TabIndex = 5
        Me.txtDenNoTo.Text = "123456789"
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoFr.Format = "Aa9"
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoFr.Location = New System.Drawing.Point(400, 26)
        Me.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtJyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoFr.TabIndex = 0
        Me.txtJyuNoFr.Text = "123456789"
        Me.txtJyuNoFr.Visible = False
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoTo.Format = "Aa9"
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoTo.Location = New System.Drawing.Point(527, 26)
        Me.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtJyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoTo.TabIndex = 1
        Me.txtJyuNoTo.Text = "123456789"
        Me.txtJyuNoTo.Visible = False
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'txtTanCdTo
        '
        Me.txtTanCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCdTo.Format = "Aa9#"
        Me.txtTanCdTo.HighlightText = True
        Me.txtTanCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCdTo.Location = New System.Drawing.Point(282, 48)
        Me.txtTanCdTo.MaxLength = 4
        Me.txtTanCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCdTo.Name = "txtTanCdTo"
        Me.txtTanCdTo.orgInvalidCdClear = True
        Me.txtTanCdTo.orgLabelNm1 = Nothing
        Me.txtTanCdTo.orgLabelNm2 = Nothing
        Me.txtTanCdTo.orgLabelRm = Me.lblTanRmTo
        Me.txtTanCdTo.orgNeedKeyDownSansyo = True
        Me.txtTanCdTo.orgNeedValidCheck = True
        Me.txtTanCdTo.orgNeedZaikoYou = False
        Me.txtTanCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCdTo.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCdTo.TabIndex = 7
        Me.txtTanCdTo.Text = "1234"
        '
        'lblTanRmTo
        '
        Me.lblTanRmTo.AutoSize = True
        Me.lblTanRmTo.Location = New System.Drawing.Point(337, 51)
        Me.lblTanRmTo.Name = "lblTanRmTo"
        Me.lblTanRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRmTo.TabIndex = 8
        Me.lblTanRmTo.Text = "担当略名"
        '
        'txtTanCdFr
        '
        Me.txtTanCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCdFr.Format = "Aa9#"
        Me.txtTanCdFr.HighlightText = True
        Me.txtTanCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCdFr.Location = New System.Drawing.Point(124, 48)
        Me.txtTanCdFr.MaxLength = 4
        Me.txtTanCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCdFr.Name = "txtTanCdFr"
        Me.txtTanCdFr.orgInvalidCdClear = True
        Me.txtTanCdFr.orgLabelNm1 = Nothing
        Me.txtTanCdFr.orgLabelNm2 = Nothing
        Me.txtTanCdFr.orgLabelRm = Me.lblTanRmFr
        Me.txtTanCdFr.orgNeedKeyDownSansyo = True
        Me.txtTanCdFr.orgNeedValidCheck = True
        Me.txtTanCdFr.orgNeedZaikoYou = False
        Me.txtTanCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCdFr.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCdFr.TabIndex = 6
        Me.txtTanCdFr.Text = "1234"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 13)
        Me.Label8.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 8
        '
        'FRM_LU42_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(750, 400)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU42_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "合計集計表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
