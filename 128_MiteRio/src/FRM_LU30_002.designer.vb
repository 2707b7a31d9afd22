<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU30_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU30_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.chkJogai_All0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New MiteRio.Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radJisyaKomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNasi = New MiteRio.Ctl_ColorRadio()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radDenkuSyosaiAri = New MiteRio.Ctl_ColorRadio()
        Me.radDenkuSyosaiNasi = New MiteRio.Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJogai_StartZan0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_Hassei0 = New MiteRio.Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label75 = New System.Windows.Forms.Label()
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.txtTikuNm = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 209)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 93)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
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
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 60)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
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
        Me.lblPrinter.Location = New System.Drawing.Point(22, 33)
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
        Me.pnlKotei.Controls.Add(Me.Panel1)
        Me.pnlKotei.Controls.Add(Me.Panel2)
        Me.pnlKotei.Controls.Add(Me.Label4)
        Me.pnlKotei.Controls.Add(Me.Label5)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Controls.Add(Me.chkJogai_StartZan0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_Hassei0)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 101)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 102)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'chkJogai_All0
        '
        Me.chkJogai_All0.AutoSize = True
        Me.chkJogai_All0.Location = New System.Drawing.Point(545, 30)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_All0.TabIndex = 6
        Me.chkJogai_All0.Text = "同時に全て０除外"
        Me.chkJogai_All0.UseVisualStyleBackColor = True
        '
        'chkJogai_EndZan0
        '
        Me.chkJogai_EndZan0.AutoSize = True
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(405, 30)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_EndZan0.TabIndex = 5
        Me.chkJogai_EndZan0.Text = "終了残高０円除外"
        Me.chkJogai_EndZan0.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radJisyaKomi)
        Me.Panel1.Controls.Add(Me.radJisyaNomi)
        Me.Panel1.Controls.Add(Me.radJisyaNasi)
        Me.Panel1.Location = New System.Drawing.Point(148, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(229, 19)
        Me.Panel1.TabIndex = 8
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
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radDenkuSyosaiAri)
        Me.Panel2.Controls.Add(Me.radDenkuSyosaiNasi)
        Me.Panel2.Location = New System.Drawing.Point(148, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(229, 19)
        Me.Panel2.TabIndex = 9
        '
        'radDenkuSyosaiAri
        '
        Me.radDenkuSyosaiAri.AutoSize = True
        Me.radDenkuSyosaiAri.Location = New System.Drawing.Point(16, 1)
        Me.radDenkuSyosaiAri.Name = "radDenkuSyosaiAri"
        Me.radDenkuSyosaiAri.Size = New System.Drawing.Size(53, 17)
        Me.radDenkuSyosaiAri.TabIndex = 0
        Me.radDenkuSyosaiAri.TabStop = True
        Me.radDenkuSyosaiAri.Text = "あり"
        Me.radDenkuSyosaiAri.UseVisualStyleBackColor = True
        '
        'radDenkuSyosaiNasi
        '
        Me.radDenkuSyosaiNasi.AutoSize = True
        Me.radDenkuSyosaiNasi.Location = New System.Drawing.Point(85, 1)
        Me.radDenkuSyosaiNasi.Name = "radDenkuSyosaiNasi"
        Me.radDenkuSyosaiNasi.Size = New System.Drawing.Size(53, 17)
        Me.radDenkuSyosaiNasi.TabIndex = 1
        Me.radDenkuSyosaiNasi.TabStop = True
        Me.radDenkuSyosaiNasi.Text = "なし"
        Me.radDenkuSyosaiNasi.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "自社出力"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(21, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 19)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "伝区詳細出力"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.chkJogai_StartZan0.Location = New System.Drawing.Point(262, 30)
        Me.chkJogai_StartZan0.Name = "chkJogai_StartZan0"
        Me.chkJogai_StartZan0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_StartZan0.TabIndex = 4
        Me.chkJogai_StartZan0.Text = "開始残高０円除外"
        Me.chkJogai_StartZan0.UseVisualStyleBackColor = True
        '
        'chkJogai_Hassei0
        '
        Me.chkJogai_Hassei0.AutoSize = True
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(148, 30)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(110, 17)
        Me.chkJogai_Hassei0.TabIndex = 3
        Me.chkJogai_Hassei0.Text = "発生０円除外"
        Me.chkJogai_Hassei0.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlTudo.Controls.Add(Me.Label75)
        Me.pnlTudo.Controls.Add(Me.lblTikuTitle)
        Me.pnlTudo.Controls.Add(Me.txtTikuNm)
        Me.pnlTudo.Controls.Add(Me.txtTikuCd)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 92)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(97, 46)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(111, 19)
        Me.cboNyukinGrpKbn.TabIndex = 2
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(20, 46)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(77, 19)
        Me.Label75.TabIndex = 124
        Me.Label75.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(370, 21)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(125, 19)
        Me.lblTikuTitle.TabIndex = 24
        Me.lblTikuTitle.Text = "請求先の地区"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTikuNm
        '
        Me.txtTikuNm.AutoSize = True
        Me.txtTikuNm.Location = New System.Drawing.Point(554, 24)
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
        Me.txtTikuCd.Location = New System.Drawing.Point(495, 21)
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
        Me.txtTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 1
        Me.txtTikuCd.Text = "1234"
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskKbn1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskKbn1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(180, 68)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 3
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskKbn2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskKbn2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(290, 68)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 4
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskKbn3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskKbn3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(404, 68)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 5
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(562, 71)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 20
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskKbn4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskKbn4.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(523, 68)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 6
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(440, 71)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 22
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskKbn5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskKbn5.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(645, 68)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 7
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(325, 71)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 23
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(210, 71)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 21
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(102, 71)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 19
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(21, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "請求先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(21, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "請求先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(208, 27)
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
        Me.txtTanCd.Location = New System.Drawing.Point(147, 24)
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
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 0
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
        'GcShortcut1
        '
        '
        'FRM_LU30_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 306)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU30_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売掛残高一覧表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkJogai_Hassei0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlKotei As System.Windows.Forms.Panel
    Friend WithEvents lblKotei As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTikuTitle As System.Windows.Forms.Label
    Friend WithEvents txtTikuNm As System.Windows.Forms.Label
    Friend WithEvents txtTikuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_StartZan0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radJisyaKomi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJisyaNomi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJisyaNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radDenkuSyosaiAri As MiteRio.Ctl_ColorRadio
    Friend WithEvents radDenkuSyosaiNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_EndZan0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As MiteRio.Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboNyukinGrpKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label75 As System.Windows.Forms.Label
End Class
