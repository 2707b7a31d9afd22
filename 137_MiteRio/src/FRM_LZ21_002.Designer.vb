<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ21_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LZ21_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblHyoji_Jur = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHyoji_Insu = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.lblHinBnr5 = New System.Windows.Forms.Label()
        Me.lblHinBnr6 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.lblHinBnr4 = New System.Windows.Forms.Label()
        Me.lblHinBnr2 = New System.Windows.Forms.Label()
        Me.lblHinBnr3 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.lblHinBnr1 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.radHinBnrKaiPage_HinBnr5 = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_HinBnr4 = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_HinBnr6 = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_HinBnr3 = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_HinBnr1 = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_Off = New MiteRio.Ctl_ColorRadio()
        Me.radHinBnrKaiPage_HinBnr2 = New MiteRio.Ctl_ColorRadio()
        Me.chkJogai_AllZero = New MiteRio.Ctl_ColorCheck()
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlPrinter.SuspendLayout()
        Me.pnlKotei.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 269)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 101)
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
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 60)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 1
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
        Me.pnlKotei.Controls.Add(Me.Panel2)
        Me.pnlKotei.Controls.Add(Me.Label6)
        Me.pnlKotei.Controls.Add(Me.lblHyoji_Jur)
        Me.pnlKotei.Controls.Add(Me.Label5)
        Me.pnlKotei.Controls.Add(Me.lblHyoji_Insu)
        Me.pnlKotei.Controls.Add(Me.Label3)
        Me.pnlKotei.Controls.Add(Me.chkJogai_AllZero)
        Me.pnlKotei.Controls.Add(Me.Label2)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 127)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 136)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(501, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "重量"
        '
        'lblHyoji_Jur
        '
        Me.lblHyoji_Jur.BackColor = System.Drawing.Color.White
        Me.lblHyoji_Jur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHyoji_Jur.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHyoji_Jur.Location = New System.Drawing.Point(477, 27)
        Me.lblHyoji_Jur.Name = "lblHyoji_Jur"
        Me.lblHyoji_Jur.Size = New System.Drawing.Size(22, 19)
        Me.lblHyoji_Jur.TabIndex = 81
        Me.lblHyoji_Jur.Text = "〇"
        Me.lblHyoji_Jur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(414, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 80
        Me.Label5.Text = "数量"
        '
        'lblHyoji_Insu
        '
        Me.lblHyoji_Insu.BackColor = System.Drawing.Color.White
        Me.lblHyoji_Insu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHyoji_Insu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHyoji_Insu.Location = New System.Drawing.Point(390, 27)
        Me.lblHyoji_Insu.Name = "lblHyoji_Insu"
        Me.lblHyoji_Insu.Size = New System.Drawing.Size(22, 19)
        Me.lblHyoji_Insu.TabIndex = 9
        Me.lblHyoji_Insu.Text = "〇"
        Me.lblHyoji_Insu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(313, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "表示設定"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "改ページ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label1.Location = New System.Drawing.Point(21, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "除外項目"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.lblHinBnr5)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr6)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr4)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr2)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr3)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTudo.Controls.Add(Me.lblHinBnr1)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn1)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn2)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn4)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn5)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 117)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'lblHinBnr5
        '
        Me.lblHinBnr5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr5.Location = New System.Drawing.Point(21, 90)
        Me.lblHinBnr5.Name = "lblHinBnr5"
        Me.lblHinBnr5.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr5.TabIndex = 79
        Me.lblHinBnr5.Text = "商品分類"
        Me.lblHinBnr5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr6
        '
        Me.lblHinBnr6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr6.Location = New System.Drawing.Point(313, 90)
        Me.lblHinBnr6.Name = "lblHinBnr6"
        Me.lblHinBnr6.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr6.TabIndex = 78
        Me.lblHinBnr6.Text = "商品分類"
        Me.lblHinBnr6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(445, 94)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm6.TabIndex = 77
        Me.lblHinBnrNm6.Text = "商品分類名１２"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(152, 93)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm5.TabIndex = 76
        Me.lblHinBnrNm5.Text = "商品分類名１２"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(444, 73)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm4.TabIndex = 72
        Me.lblHinBnrNm4.Text = "商品分類名１２"
        '
        'lblHinBnr4
        '
        Me.lblHinBnr4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr4.Location = New System.Drawing.Point(313, 69)
        Me.lblHinBnr4.Name = "lblHinBnr4"
        Me.lblHinBnr4.Size = New System.Drawing.Size(78, 19)
        Me.lblHinBnr4.TabIndex = 71
        Me.lblHinBnr4.Text = "商品分類"
        Me.lblHinBnr4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr2
        '
        Me.lblHinBnr2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2.Location = New System.Drawing.Point(313, 48)
        Me.lblHinBnr2.Name = "lblHinBnr2"
        Me.lblHinBnr2.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr2.TabIndex = 70
        Me.lblHinBnr2.Text = "商品分類"
        Me.lblHinBnr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr3
        '
        Me.lblHinBnr3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr3.Location = New System.Drawing.Point(21, 69)
        Me.lblHinBnr3.Name = "lblHinBnr3"
        Me.lblHinBnr3.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr3.TabIndex = 69
        Me.lblHinBnr3.Text = "商品分類"
        Me.lblHinBnr3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(154, 72)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm3.TabIndex = 68
        Me.lblHinBnrNm3.Text = "商品分類名１２"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(444, 52)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm2.TabIndex = 67
        Me.lblHinBnrNm2.Text = "商品分類名１２"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(153, 51)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm1.TabIndex = 63
        Me.lblHinBnrNm1.Text = "商品分類名１２"
        '
        'lblHinBnr1
        '
        Me.lblHinBnr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1.Location = New System.Drawing.Point(21, 48)
        Me.lblHinBnr1.Name = "lblHinBnr1"
        Me.lblHinBnr1.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnr1.TabIndex = 62
        Me.lblHinBnr1.Text = "商品分類"
        Me.lblHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(562, 30)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 20
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(440, 30)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 22
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(325, 30)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 23
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(210, 30)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 21
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(102, 30)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 19
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(21, 27)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "商品区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr5)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr4)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr6)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr3)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr1)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_Off)
        Me.Panel2.Controls.Add(Me.radHinBnrKaiPage_HinBnr2)
        Me.Panel2.Location = New System.Drawing.Point(98, 59)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(420, 46)
        Me.Panel2.TabIndex = 85
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter.TabIndex = 0
        '
        'radHinBnrKaiPage_HinBnr5
        '
        Me.radHinBnrKaiPage_HinBnr5.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr5.Location = New System.Drawing.Point(210, 22)
        Me.radHinBnrKaiPage_HinBnr5.Name = "radHinBnrKaiPage_HinBnr5"
        Me.radHinBnrKaiPage_HinBnr5.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr5.TabIndex = 5
        Me.radHinBnrKaiPage_HinBnr5.TabStop = True
        Me.radHinBnrKaiPage_HinBnr5.Tag = "5"
        Me.radHinBnrKaiPage_HinBnr5.Text = "商品分類５"
        Me.radHinBnrKaiPage_HinBnr5.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_HinBnr4
        '
        Me.radHinBnrKaiPage_HinBnr4.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr4.Location = New System.Drawing.Point(106, 22)
        Me.radHinBnrKaiPage_HinBnr4.Name = "radHinBnrKaiPage_HinBnr4"
        Me.radHinBnrKaiPage_HinBnr4.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr4.TabIndex = 4
        Me.radHinBnrKaiPage_HinBnr4.TabStop = True
        Me.radHinBnrKaiPage_HinBnr4.Tag = "4"
        Me.radHinBnrKaiPage_HinBnr4.Text = "商品分類４"
        Me.radHinBnrKaiPage_HinBnr4.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_HinBnr6
        '
        Me.radHinBnrKaiPage_HinBnr6.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr6.Location = New System.Drawing.Point(314, 22)
        Me.radHinBnrKaiPage_HinBnr6.Name = "radHinBnrKaiPage_HinBnr6"
        Me.radHinBnrKaiPage_HinBnr6.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr6.TabIndex = 6
        Me.radHinBnrKaiPage_HinBnr6.TabStop = True
        Me.radHinBnrKaiPage_HinBnr6.Tag = "6"
        Me.radHinBnrKaiPage_HinBnr6.Text = "商品分類６"
        Me.radHinBnrKaiPage_HinBnr6.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_HinBnr3
        '
        Me.radHinBnrKaiPage_HinBnr3.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr3.Location = New System.Drawing.Point(314, 2)
        Me.radHinBnrKaiPage_HinBnr3.Name = "radHinBnrKaiPage_HinBnr3"
        Me.radHinBnrKaiPage_HinBnr3.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr3.TabIndex = 3
        Me.radHinBnrKaiPage_HinBnr3.TabStop = True
        Me.radHinBnrKaiPage_HinBnr3.Tag = "3"
        Me.radHinBnrKaiPage_HinBnr3.Text = "商品分類３"
        Me.radHinBnrKaiPage_HinBnr3.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_HinBnr1
        '
        Me.radHinBnrKaiPage_HinBnr1.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr1.Location = New System.Drawing.Point(106, 2)
        Me.radHinBnrKaiPage_HinBnr1.Name = "radHinBnrKaiPage_HinBnr1"
        Me.radHinBnrKaiPage_HinBnr1.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr1.TabIndex = 1
        Me.radHinBnrKaiPage_HinBnr1.TabStop = True
        Me.radHinBnrKaiPage_HinBnr1.Tag = "1"
        Me.radHinBnrKaiPage_HinBnr1.Text = "商品分類１"
        Me.radHinBnrKaiPage_HinBnr1.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_Off
        '
        Me.radHinBnrKaiPage_Off.AutoSize = True
        Me.radHinBnrKaiPage_Off.Location = New System.Drawing.Point(6, 2)
        Me.radHinBnrKaiPage_Off.Name = "radHinBnrKaiPage_Off"
        Me.radHinBnrKaiPage_Off.Size = New System.Drawing.Size(67, 17)
        Me.radHinBnrKaiPage_Off.TabIndex = 0
        Me.radHinBnrKaiPage_Off.TabStop = True
        Me.radHinBnrKaiPage_Off.Tag = "0"
        Me.radHinBnrKaiPage_Off.Text = "しない"
        Me.radHinBnrKaiPage_Off.UseVisualStyleBackColor = True
        '
        'radHinBnrKaiPage_HinBnr2
        '
        Me.radHinBnrKaiPage_HinBnr2.AutoSize = True
        Me.radHinBnrKaiPage_HinBnr2.Location = New System.Drawing.Point(210, 2)
        Me.radHinBnrKaiPage_HinBnr2.Name = "radHinBnrKaiPage_HinBnr2"
        Me.radHinBnrKaiPage_HinBnr2.Size = New System.Drawing.Size(95, 17)
        Me.radHinBnrKaiPage_HinBnr2.TabIndex = 2
        Me.radHinBnrKaiPage_HinBnr2.TabStop = True
        Me.radHinBnrKaiPage_HinBnr2.Tag = "2"
        Me.radHinBnrKaiPage_HinBnr2.Text = "商品分類２"
        Me.radHinBnrKaiPage_HinBnr2.UseVisualStyleBackColor = True
        '
        'chkJogai_AllZero
        '
        Me.chkJogai_AllZero.AutoSize = True
        Me.chkJogai_AllZero.Location = New System.Drawing.Point(106, 29)
        Me.chkJogai_AllZero.Name = "chkJogai_AllZero"
        Me.chkJogai_AllZero.Size = New System.Drawing.Size(89, 17)
        Me.chkJogai_AllZero.TabIndex = 0
        Me.chkJogai_AllZero.Text = "全て0除外"
        Me.chkJogai_AllZero.UseVisualStyleBackColor = True
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd6.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(390, 91)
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
        Me.txtHinBnrCd6.TabIndex = 75
        Me.txtHinBnrCd6.Text = "1234"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(98, 90)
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
        Me.txtHinBnrCd5.TabIndex = 74
        Me.txtHinBnrCd5.Text = "1234"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(390, 70)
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
        Me.txtHinBnrCd4.TabIndex = 73
        Me.txtHinBnrCd4.Text = "1234"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(98, 70)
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
        Me.txtHinBnrCd3.TabIndex = 66
        Me.txtHinBnrCd3.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(390, 49)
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
        Me.txtHinBnrCd2.TabIndex = 65
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(98, 49)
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
        Me.txtHinBnrCd1.TabIndex = 64
        Me.txtHinBnrCd1.Text = "1234"
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinKbn1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn1.DropDown.AllowDrop = False
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(180, 27)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 2
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinKbn2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn2.DropDown.AllowDrop = False
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(290, 27)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 3
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinKbn3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn3.DropDown.AllowDrop = False
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(404, 27)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 4
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinKbn4.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn4.DropDown.AllowDrop = False
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(523, 27)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 5
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinKbn5.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn5.DropDown.AllowDrop = False
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(645, 27)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 6
        '
        'FRM_LZ21_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 377)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LZ21_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "商品損益一覧表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblHinBnr5 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr6 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm6 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd6 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd5 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblHinBnr4 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr3 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblHinBnr1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_AllZero As Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHyoji_Jur As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHyoji_Insu As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radHinBnrKaiPage_HinBnr5 As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_HinBnr4 As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_HinBnr6 As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_HinBnr3 As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_HinBnr1 As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_Off As Ctl_ColorRadio
    Friend WithEvents radHinBnrKaiPage_HinBnr2 As Ctl_ColorRadio
End Class
