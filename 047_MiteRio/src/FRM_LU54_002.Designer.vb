<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU54_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU54_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlNouhin = New System.Windows.Forms.Panel()
        Me.lblNouhin_Title = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.lblSirskBnrNm = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm1 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm4 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm5 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblNoukiYmdTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.lblHinBnr = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtSirBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtNoukiYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtNoukiYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.radNouhinAll = New MiteRio.Ctl_ColorRadio()
        Me.radNouhinSumi = New MiteRio.Ctl_ColorRadio()
        Me.radNouhinZan = New MiteRio.Ctl_ColorRadio()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlPrinter.SuspendLayout()
        Me.pnlNouhin.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoukiYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNoukiYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnr, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 274)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 89)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 53)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 53)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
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
        Me.lblPrinter.Location = New System.Drawing.Point(22, 26)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlNouhin
        '
        Me.pnlNouhin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNouhin.Controls.Add(Me.radNouhinAll)
        Me.pnlNouhin.Controls.Add(Me.radNouhinSumi)
        Me.pnlNouhin.Controls.Add(Me.radNouhinZan)
        Me.pnlNouhin.Location = New System.Drawing.Point(99, 27)
        Me.pnlNouhin.Name = "pnlNouhin"
        Me.pnlNouhin.Size = New System.Drawing.Size(246, 19)
        Me.pnlNouhin.TabIndex = 1
        '
        'lblNouhin_Title
        '
        Me.lblNouhin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNouhin_Title.Location = New System.Drawing.Point(21, 27)
        Me.lblNouhin_Title.Name = "lblNouhin_Title"
        Me.lblNouhin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblNouhin_Title.TabIndex = 22
        Me.lblNouhin_Title.Text = "納品状況"
        Me.lblNouhin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.lblSirskBnrNm)
        Me.pnlTudo.Controls.Add(Me.txtSirBnr)
        Me.pnlTudo.Controls.Add(Me.Label28)
        Me.pnlTudo.Controls.Add(Me.Label36)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn1)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn2)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn3)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn4)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn5)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTudo.Controls.Add(Me.txtNoukiYmdTo)
        Me.pnlTudo.Controls.Add(Me.txtNoukiYmdFr)
        Me.pnlTudo.Controls.Add(Me.lblNoukiYmdTitle)
        Me.pnlTudo.Controls.Add(Me.Label1)
        Me.pnlTudo.Controls.Add(Me.pnlNouhin)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTudo.Controls.Add(Me.lblNouhin_Title)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.Label3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTudo.Controls.Add(Me.Label23)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTudo.Controls.Add(Me.lblTokskBnrNm)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.txtTokBnr)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 264)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'lblSirskBnrNm
        '
        Me.lblSirskBnrNm.AutoSize = True
        Me.lblSirskBnrNm.Location = New System.Drawing.Point(486, 92)
        Me.lblSirskBnrNm.Name = "lblSirskBnrNm"
        Me.lblSirskBnrNm.Size = New System.Drawing.Size(35, 13)
        Me.lblSirskBnrNm.TabIndex = 100
        Me.lblSirskBnrNm.Text = "分類"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(326, 89)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(95, 19)
        Me.Label28.TabIndex = 101
        Me.Label28.Text = "仕入先分類１"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(22, 155)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 93
        Me.Label36.Text = "仕入先区分"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbnNm1.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(103, 158)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 94
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        Me.lblSirskKbnNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbnNm2.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(211, 158)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 95
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        Me.lblSirskKbnNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbnNm3.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(326, 158)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 96
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        Me.lblSirskKbnNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbnNm4.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(441, 158)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 97
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        Me.lblSirskKbnNm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.BackColor = System.Drawing.Color.Transparent
        Me.lblSirskKbnNm5.ForeColor = System.Drawing.Color.Black
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(561, 158)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 98
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        Me.lblSirskKbnNm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(351, 204)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm5.TabIndex = 12
        Me.lblHinBnrNm5.Text = "分類名ＫＫ"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(547, 183)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm3.TabIndex = 12
        Me.lblHinBnrNm3.Text = "分類名ＫＫ"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(156, 183)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "分類名ＫＫ"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(351, 183)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm2.TabIndex = 12
        Me.lblHinBnrNm2.Text = "分類名ＫＫ"
        '
        'lblNoukiYmdTitle
        '
        Me.lblNoukiYmdTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNoukiYmdTitle.Location = New System.Drawing.Point(22, 111)
        Me.lblNoukiYmdTitle.Name = "lblNoukiYmdTitle"
        Me.lblNoukiYmdTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblNoukiYmdTitle.TabIndex = 67
        Me.lblNoukiYmdTitle.Text = "納期"
        Me.lblNoukiYmdTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(204, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "～"
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(561, 136)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 20
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(441, 136)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 22
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(326, 136)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 23
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(211, 136)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 21
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(22, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "得意先区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(103, 136)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 19
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(22, 133)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "請求先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(547, 204)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm6.TabIndex = 12
        Me.lblHinBnrNm6.Text = "分類名ＫＫ"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(156, 204)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm4.TabIndex = 12
        Me.lblHinBnrNm4.Text = "分類名ＫＫ"
        '
        'lblHinBnr
        '
        Me.lblHinBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr.Location = New System.Drawing.Point(21, 180)
        Me.lblHinBnr.Name = "lblHinBnr"
        Me.lblHinBnr.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr.TabIndex = 10
        Me.lblHinBnr.Text = "商品分類"
        Me.lblHinBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(21, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 19)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "得意先分類１"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.AutoSize = True
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(178, 92)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskBnrNm.TabIndex = 12
        Me.lblTokskBnrNm.Text = "分類名"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(22, 67)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 19)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(161, 70)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 12
        Me.lblTanRm.Text = "担当略名"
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
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 26)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'txtSirBnr
        '
        Me.txtSirBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBnr.Format = "Aa9#"
        Me.txtSirBnr.HighlightText = True
        Me.txtSirBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnr.Location = New System.Drawing.Point(421, 89)
        Me.txtSirBnr.MaxLength = 4
        Me.txtSirBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnr.Name = "txtSirBnr"
        Me.txtSirBnr.orgInvalidCdClear = True
        Me.txtSirBnr.orgLabelNm1 = Nothing
        Me.txtSirBnr.orgLabelNm2 = Nothing
        Me.txtSirBnr.orgLabelRm = Me.lblSirskBnrNm
        Me.txtSirBnr.orgNeedKeyDownSansyo = True
        Me.txtSirBnr.orgNeedValidCheck = True
        Me.txtSirBnr.orgNeedZaikoYou = False
        Me.txtSirBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.txtSirBnr.Size = New System.Drawing.Size(60, 19)
        Me.txtSirBnr.TabIndex = 99
        Me.txtSirBnr.Text = "1234"
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtSirskKbn1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.DropDown.AllowDrop = False
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn1.Location = New System.Drawing.Point(180, 155)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(21, 19)
        Me.txtSirskKbn1.TabIndex = 88
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtSirskKbn2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.DropDown.AllowDrop = False
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn2.Location = New System.Drawing.Point(291, 155)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 89
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtSirskKbn3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.DropDown.AllowDrop = False
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn3.Location = New System.Drawing.Point(405, 155)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 90
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtSirskKbn4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.DropDown.AllowDrop = False
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn4.Location = New System.Drawing.Point(524, 155)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(21, 19)
        Me.txtSirskKbn4.TabIndex = 91
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtSirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtSirskKbn5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.DropDown.AllowDrop = False
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskKbn5.Location = New System.Drawing.Point(646, 155)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 92
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(290, 201)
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
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd5.TabIndex = 17
        Me.txtHinBnrCd5.Text = "12"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(490, 180)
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
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd3.TabIndex = 15
        Me.txtHinBnrCd3.Text = "12"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(99, 180)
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
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd1.TabIndex = 13
        Me.txtHinBnrCd1.Text = "12"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(290, 180)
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
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd2.TabIndex = 14
        Me.txtHinBnrCd2.Text = "12"
        '
        'txtNoukiYmdTo
        '
        Me.txtNoukiYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNoukiYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNoukiYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNoukiYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtNoukiYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNoukiYmdTo.Location = New System.Drawing.Point(231, 111)
        Me.txtNoukiYmdTo.Name = "txtNoukiYmdTo"
        Me.txtNoukiYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtNoukiYmdTo.orgMaxValue = "9999/12/31"
        Me.txtNoukiYmdTo.orgMinValue = "0001/01/01"
        Me.txtNoukiYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNoukiYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtNoukiYmdTo.Spin.AllowSpin = False
        Me.txtNoukiYmdTo.TabIndex = 7
        Me.txtNoukiYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtNoukiYmdFr
        '
        Me.txtNoukiYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtNoukiYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNoukiYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNoukiYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtNoukiYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNoukiYmdFr.Location = New System.Drawing.Point(100, 111)
        Me.txtNoukiYmdFr.Name = "txtNoukiYmdFr"
        Me.txtNoukiYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetEmpty
        Me.txtNoukiYmdFr.orgMaxValue = "9999/12/31"
        Me.txtNoukiYmdFr.orgMinValue = "0001/01/01"
        Me.txtNoukiYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNoukiYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtNoukiYmdFr.Spin.AllowSpin = False
        Me.txtNoukiYmdFr.TabIndex = 6
        Me.txtNoukiYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'radNouhinAll
        '
        Me.radNouhinAll.AutoSize = True
        Me.radNouhinAll.Location = New System.Drawing.Point(5, 1)
        Me.radNouhinAll.Name = "radNouhinAll"
        Me.radNouhinAll.Size = New System.Drawing.Size(53, 17)
        Me.radNouhinAll.TabIndex = 0
        Me.radNouhinAll.TabStop = True
        Me.radNouhinAll.Text = "全て"
        Me.radNouhinAll.UseVisualStyleBackColor = True
        '
        'radNouhinSumi
        '
        Me.radNouhinSumi.AutoSize = True
        Me.radNouhinSumi.Location = New System.Drawing.Point(150, 1)
        Me.radNouhinSumi.Name = "radNouhinSumi"
        Me.radNouhinSumi.Size = New System.Drawing.Size(81, 17)
        Me.radNouhinSumi.TabIndex = 2
        Me.radNouhinSumi.TabStop = True
        Me.radNouhinSumi.Text = "売上済み"
        Me.radNouhinSumi.UseVisualStyleBackColor = True
        '
        'radNouhinZan
        '
        Me.radNouhinZan.AutoSize = True
        Me.radNouhinZan.Location = New System.Drawing.Point(70, 1)
        Me.radNouhinZan.Name = "radNouhinZan"
        Me.radNouhinZan.Size = New System.Drawing.Size(67, 17)
        Me.radNouhinZan.TabIndex = 1
        Me.radNouhinZan.TabStop = True
        Me.radNouhinZan.Text = "受注残"
        Me.radNouhinZan.UseVisualStyleBackColor = True
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(181, 133)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 8
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(291, 133)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 9
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(405, 133)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 10
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(524, 133)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 11
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[Default]
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(646, 133)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 12
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(490, 201)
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
        Me.txtHinBnrCd6.TabIndex = 18
        Me.txtHinBnrCd6.Text = "12"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(99, 201)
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
        Me.txtHinBnrCd4.TabIndex = 16
        Me.txtHinBnrCd4.Text = "12"
        '
        'txtTokBnr
        '
        Me.txtTokBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTokBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnr.Format = "Aa9#"
        Me.txtTokBnr.HighlightText = True
        Me.txtTokBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnr.Location = New System.Drawing.Point(117, 89)
        Me.txtTokBnr.MaxLength = 4
        Me.txtTokBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnr.Name = "txtTokBnr"
        Me.txtTokBnr.orgInvalidCdClear = True
        Me.txtTokBnr.orgLabelNm1 = Nothing
        Me.txtTokBnr.orgLabelNm2 = Nothing
        Me.txtTokBnr.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokBnr.orgNeedKeyDownSansyo = True
        Me.txtTokBnr.orgNeedValidCheck = True
        Me.txtTokBnr.orgNeedZaikoYou = False
        Me.txtTokBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokBnr.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnr.TabIndex = 3
        Me.txtTokBnr.Text = "12"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(100, 67)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 2
        Me.txtTanCd.Text = "1234"
        '
        'FRM_LU54_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 372)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU54_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注No別原価表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        Me.pnlNouhin.ResumeLayout(False)
        Me.pnlNouhin.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoukiYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNoukiYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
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
    Friend WithEvents pnlNouhin As System.Windows.Forms.Panel
    Friend WithEvents radNouhinAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNouhinSumi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radNouhinZan As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblNouhin_Title As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtTokBnr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnr As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm6 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm4 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd6 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd4 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtNoukiYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtNoukiYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblNoukiYmdTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd5 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtSirskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtSirskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtSirskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtSirskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblSirskBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtSirBnr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
End Class
