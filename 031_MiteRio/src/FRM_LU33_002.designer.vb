<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU33_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU33_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.chkJogai_All0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New MiteRio.Ctl_ColorCheck()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radJisyaKomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNasi = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJogai_StartZan0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_Hassei0 = New MiteRio.Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.txtTikuNm = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.lblKbnTitle = New System.Windows.Forms.Label()
        Me.lblTanTitle = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.chkKaiPage)
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 171)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(700, 104)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.Location = New System.Drawing.Point(106, 52)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(180, 17)
        Me.chkKaiPage.TabIndex = 1
        Me.chkKaiPage.Text = "請求先別に改ページする"
        Me.chkKaiPage.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 27)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 72)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 9)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 27)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.chkJogai_All0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_EndZan0)
        Me.pnlKotei.Controls.Add(Me.Panel3)
        Me.pnlKotei.Controls.Add(Me.Label3)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Controls.Add(Me.chkJogai_StartZan0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_Hassei0)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 85)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(700, 80)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'chkJogai_All0
        '
        Me.chkJogai_All0.AutoSize = True
        Me.chkJogai_All0.Location = New System.Drawing.Point(545, 30)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_All0.TabIndex = 5
        Me.chkJogai_All0.Text = "同時に全て０除外"
        Me.chkJogai_All0.UseVisualStyleBackColor = True
        '
        'chkJogai_EndZan0
        '
        Me.chkJogai_EndZan0.AutoSize = True
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(405, 30)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_EndZan0.TabIndex = 4
        Me.chkJogai_EndZan0.Text = "終了残高０円除外"
        Me.chkJogai_EndZan0.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.radJisyaKomi)
        Me.Panel3.Controls.Add(Me.radJisyaNomi)
        Me.Panel3.Controls.Add(Me.radJisyaNasi)
        Me.Panel3.Location = New System.Drawing.Point(148, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(229, 19)
        Me.Panel3.TabIndex = 7
        '
        'radJisyaKomi
        '
        Me.radJisyaKomi.AutoSize = True
        Me.radJisyaKomi.Location = New System.Drawing.Point(16, 1)
        Me.radJisyaKomi.Name = "radJisyaKomi"
        Me.radJisyaKomi.Size = New System.Drawing.Size(53, 17)
        Me.radJisyaKomi.TabIndex = 0
        Me.radJisyaKomi.TabStop = True
        Me.radJisyaKomi.Text = "込み"
        Me.radJisyaKomi.UseVisualStyleBackColor = True
        '
        'radJisyaNomi
        '
        Me.radJisyaNomi.AutoSize = True
        Me.radJisyaNomi.Location = New System.Drawing.Point(154, 1)
        Me.radJisyaNomi.Name = "radJisyaNomi"
        Me.radJisyaNomi.Size = New System.Drawing.Size(53, 17)
        Me.radJisyaNomi.TabIndex = 2
        Me.radJisyaNomi.TabStop = True
        Me.radJisyaNomi.Text = "のみ"
        Me.radJisyaNomi.UseVisualStyleBackColor = True
        '
        'radJisyaNasi
        '
        Me.radJisyaNasi.AutoSize = True
        Me.radJisyaNasi.Location = New System.Drawing.Point(85, 1)
        Me.radJisyaNasi.Name = "radJisyaNasi"
        Me.radJisyaNasi.Size = New System.Drawing.Size(53, 17)
        Me.radJisyaNasi.TabIndex = 1
        Me.radJisyaNasi.TabStop = True
        Me.radJisyaNasi.Text = "なし"
        Me.radJisyaNasi.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(22, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 19)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "自社出力"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKotei
        '
        Me.lblKotei.AutoSize = True
        Me.lblKotei.Location = New System.Drawing.Point(6, 11)
        Me.lblKotei.Name = "lblKotei"
        Me.lblKotei.Size = New System.Drawing.Size(63, 13)
        Me.lblKotei.TabIndex = 0
        Me.lblKotei.Text = "固定条件"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "除外項目"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkJogai_StartZan0
        '
        Me.chkJogai_StartZan0.AutoSize = True
        Me.chkJogai_StartZan0.Location = New System.Drawing.Point(261, 30)
        Me.chkJogai_StartZan0.Name = "chkJogai_StartZan0"
        Me.chkJogai_StartZan0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_StartZan0.TabIndex = 3
        Me.chkJogai_StartZan0.Text = "開始残高０円除外"
        Me.chkJogai_StartZan0.UseVisualStyleBackColor = True
        '
        'chkJogai_Hassei0
        '
        Me.chkJogai_Hassei0.AutoSize = True
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(147, 30)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(110, 17)
        Me.chkJogai_Hassei0.TabIndex = 2
        Me.chkJogai_Hassei0.Text = "発生０円除外"
        Me.chkJogai_Hassei0.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.lblTikuTitle)
        Me.pnlTudo.Controls.Add(Me.txtTikuNm)
        Me.pnlTudo.Controls.Add(Me.txtTikuCd)
        Me.pnlTudo.Controls.Add(Me.txtKbn1)
        Me.pnlTudo.Controls.Add(Me.txtKbn2)
        Me.pnlTudo.Controls.Add(Me.txtKbn3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtKbn4)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtKbn5)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.lblKbnTitle)
        Me.pnlTudo.Controls.Add(Me.lblTanTitle)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(700, 76)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(277, 27)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(102, 19)
        Me.lblTikuTitle.TabIndex = 24
        Me.lblTikuTitle.Text = "請求先の地区"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTikuNm
        '
        Me.txtTikuNm.AutoSize = True
        Me.txtTikuNm.Location = New System.Drawing.Point(438, 30)
        Me.txtTikuNm.Name = "txtTikuNm"
        Me.txtTikuNm.Size = New System.Drawing.Size(49, 13)
        Me.txtTikuNm.TabIndex = 25
        Me.txtTikuNm.Text = "地区名"
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTikuCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTikuCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTikuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(379, 27)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.txtTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 2
        Me.txtTikuCd.Text = "1234"
        '
        'txtKbn1
        '
        Me.txtKbn1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKbn1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKbn1.BackColor = System.Drawing.Color.White
        Me.txtKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKbn1.DropDown.AllowDrop = False
        Me.txtKbn1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKbn1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtKbn1.Format = "H"
        Me.txtKbn1.HighlightText = True
        Me.txtKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKbn1.Location = New System.Drawing.Point(180, 49)
        Me.txtKbn1.MaxLength = 1
        Me.txtKbn1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKbn1.Name = "txtKbn1"
        Me.txtKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtKbn1.TabIndex = 3
        '
        'txtKbn2
        '
        Me.txtKbn2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKbn2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKbn2.DropDown.AllowDrop = False
        Me.txtKbn2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKbn2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKbn2.Format = "H"
        Me.txtKbn2.HighlightText = True
        Me.txtKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKbn2.Location = New System.Drawing.Point(290, 49)
        Me.txtKbn2.MaxLength = 1
        Me.txtKbn2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKbn2.Name = "txtKbn2"
        Me.txtKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtKbn2.TabIndex = 4
        '
        'txtKbn3
        '
        Me.txtKbn3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKbn3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKbn3.DropDown.AllowDrop = False
        Me.txtKbn3.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKbn3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKbn3.Format = "H"
        Me.txtKbn3.HighlightText = True
        Me.txtKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKbn3.Location = New System.Drawing.Point(404, 49)
        Me.txtKbn3.MaxLength = 1
        Me.txtKbn3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKbn3.Name = "txtKbn3"
        Me.txtKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtKbn3.TabIndex = 5
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(562, 52)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 20
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtKbn4
        '
        Me.txtKbn4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKbn4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKbn4.DropDown.AllowDrop = False
        Me.txtKbn4.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKbn4.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKbn4.Format = "H"
        Me.txtKbn4.HighlightText = True
        Me.txtKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKbn4.Location = New System.Drawing.Point(523, 49)
        Me.txtKbn4.MaxLength = 1
        Me.txtKbn4.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKbn4.Name = "txtKbn4"
        Me.txtKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtKbn4.TabIndex = 6
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(440, 52)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 22
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtKbn5
        '
        Me.txtKbn5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKbn5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKbn5.DropDown.AllowDrop = False
        Me.txtKbn5.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKbn5.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKbn5.Format = "H"
        Me.txtKbn5.HighlightText = True
        Me.txtKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKbn5.Location = New System.Drawing.Point(645, 49)
        Me.txtKbn5.MaxLength = 1
        Me.txtKbn5.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKbn5.Name = "txtKbn5"
        Me.txtKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtKbn5.TabIndex = 7
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(325, 52)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 23
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(210, 52)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 21
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(102, 52)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 4
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'lblKbnTitle
        '
        Me.lblKbnTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKbnTitle.Location = New System.Drawing.Point(21, 49)
        Me.lblKbnTitle.Name = "lblKbnTitle"
        Me.lblKbnTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKbnTitle.TabIndex = 15
        Me.lblKbnTitle.Text = "請求先区分"
        Me.lblKbnTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanTitle
        '
        Me.lblTanTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanTitle.Location = New System.Drawing.Point(21, 27)
        Me.lblTanTitle.Name = "lblTanTitle"
        Me.lblTanTitle.Size = New System.Drawing.Size(125, 19)
        Me.lblTanTitle.TabIndex = 10
        Me.lblTanTitle.Text = "請求先の担当者"
        Me.lblTanTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(208, 30)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 12
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(147, 27)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "1234"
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
        'FRM_LU33_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(708, 278)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU33_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "月次元帳　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlKotei As System.Windows.Forms.Panel
    Friend WithEvents lblKotei As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents lblTanTitle As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtKbn1 As Ctl_GcColorText
    Friend WithEvents txtKbn2 As Ctl_GcColorText
    Friend WithEvents txtKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents lblKbnTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_StartZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radJisyaKomi As Ctl_ColorRadio
    Friend WithEvents radJisyaNomi As Ctl_ColorRadio
    Friend WithEvents radJisyaNasi As Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkKaiPage As Ctl_ColorCheck
    Friend WithEvents lblTikuTitle As Label
    Friend WithEvents txtTikuNm As Label
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
End Class
