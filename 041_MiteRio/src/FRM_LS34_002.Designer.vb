<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS34_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LS34_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radCyokusousaki = New MiteRio.Ctl_ColorRadio()
        Me.radSirsk_CdNm = New MiteRio.Ctl_ColorRadio()
        Me.chkJogai_All0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New MiteRio.Ctl_ColorCheck()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radJisyaKomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNomi = New MiteRio.Ctl_ColorRadio()
        Me.radJisyaNasi = New MiteRio.Ctl_ColorRadio()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radDenkeiBoth = New MiteRio.Ctl_ColorRadio()
        Me.radDenkeiDenpyo = New MiteRio.Ctl_ColorRadio()
        Me.radDenKeiMeisai = New MiteRio.Ctl_ColorRadio()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJogai_StartZan0 = New MiteRio.Ctl_ColorCheck()
        Me.chkJogai_Hassei0 = New MiteRio.Ctl_ColorCheck()
        Me.chkShaAll = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkShaItibu = New MiteRio.Ctl_ColorCheck()
        Me.chkShaMi = New MiteRio.Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblSirskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 240)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(700, 99)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(583, 56)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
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
        Me.btnOk.Location = New System.Drawing.Point(482, 56)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 1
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
        Me.pnlKotei.Controls.Add(Me.Label5)
        Me.pnlKotei.Controls.Add(Me.Panel2)
        Me.pnlKotei.Controls.Add(Me.chkJogai_All0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_EndZan0)
        Me.pnlKotei.Controls.Add(Me.Panel3)
        Me.pnlKotei.Controls.Add(Me.Panel1)
        Me.pnlKotei.Controls.Add(Me.Label3)
        Me.pnlKotei.Controls.Add(Me.Label4)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Controls.Add(Me.chkJogai_StartZan0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_Hassei0)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 108)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(700, 126)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(21, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 19)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "備考の上"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radCyokusousaki)
        Me.Panel2.Controls.Add(Me.radSirsk_CdNm)
        Me.Panel2.Location = New System.Drawing.Point(147, 94)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(298, 19)
        Me.Panel2.TabIndex = 8
        '
        'radCyokusousaki
        '
        Me.radCyokusousaki.AutoSize = True
        Me.radCyokusousaki.Checked = True
        Me.radCyokusousaki.Location = New System.Drawing.Point(16, 1)
        Me.radCyokusousaki.Name = "radCyokusousaki"
        Me.radCyokusousaki.Size = New System.Drawing.Size(88, 17)
        Me.radCyokusousaki.TabIndex = 0
        Me.radCyokusousaki.TabStop = True
        Me.radCyokusousaki.Text = "直送先名1"
        Me.radCyokusousaki.UseVisualStyleBackColor = True
        '
        'radSirsk_CdNm
        '
        Me.radSirsk_CdNm.AutoSize = True
        Me.radSirsk_CdNm.Location = New System.Drawing.Point(104, 1)
        Me.radSirsk_CdNm.Name = "radSirsk_CdNm"
        Me.radSirsk_CdNm.Size = New System.Drawing.Size(186, 17)
        Me.radSirsk_CdNm.TabIndex = 1
        Me.radSirsk_CdNm.Text = "仕入先コード+仕入先略名"
        Me.radSirsk_CdNm.UseVisualStyleBackColor = True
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
        Me.Panel3.Location = New System.Drawing.Point(147, 72)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radDenkeiBoth)
        Me.Panel1.Controls.Add(Me.radDenkeiDenpyo)
        Me.Panel1.Controls.Add(Me.radDenKeiMeisai)
        Me.Panel1.Location = New System.Drawing.Point(147, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(396, 19)
        Me.Panel1.TabIndex = 6
        '
        'radDenkeiBoth
        '
        Me.radDenkeiBoth.AutoSize = True
        Me.radDenkeiBoth.Location = New System.Drawing.Point(16, 1)
        Me.radDenkeiBoth.Name = "radDenkeiBoth"
        Me.radDenkeiBoth.Size = New System.Drawing.Size(123, 17)
        Me.radDenkeiBoth.TabIndex = 0
        Me.radDenkeiBoth.TabStop = True
        Me.radDenkeiBoth.Text = "明細＋伝票合計"
        Me.radDenkeiBoth.UseVisualStyleBackColor = True
        '
        'radDenkeiDenpyo
        '
        Me.radDenkeiDenpyo.AutoSize = True
        Me.radDenkeiDenpyo.Location = New System.Drawing.Point(244, 1)
        Me.radDenkeiDenpyo.Name = "radDenkeiDenpyo"
        Me.radDenkeiDenpyo.Size = New System.Drawing.Size(109, 17)
        Me.radDenkeiDenpyo.TabIndex = 2
        Me.radDenkeiDenpyo.TabStop = True
        Me.radDenkeiDenpyo.Text = "伝票合計のみ"
        Me.radDenkeiDenpyo.UseVisualStyleBackColor = True
        '
        'radDenKeiMeisai
        '
        Me.radDenKeiMeisai.AutoSize = True
        Me.radDenKeiMeisai.Location = New System.Drawing.Point(151, 1)
        Me.radDenKeiMeisai.Name = "radDenKeiMeisai"
        Me.radDenKeiMeisai.Size = New System.Drawing.Size(81, 17)
        Me.radDenKeiMeisai.TabIndex = 1
        Me.radDenKeiMeisai.TabStop = True
        Me.radDenKeiMeisai.Text = "明細のみ"
        Me.radDenKeiMeisai.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 19)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "自社出力"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "伝票計選択"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'chkShaAll
        '
        Me.chkShaAll.AutoSize = True
        Me.chkShaAll.Location = New System.Drawing.Point(328, 28)
        Me.chkShaAll.Name = "chkShaAll"
        Me.chkShaAll.Size = New System.Drawing.Size(82, 17)
        Me.chkShaAll.TabIndex = 2
        Me.chkShaAll.Text = "全額支払"
        Me.chkShaAll.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "支払区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShaItibu
        '
        Me.chkShaItibu.AutoSize = True
        Me.chkShaItibu.Location = New System.Drawing.Point(235, 28)
        Me.chkShaItibu.Name = "chkShaItibu"
        Me.chkShaItibu.Size = New System.Drawing.Size(82, 17)
        Me.chkShaItibu.TabIndex = 1
        Me.chkShaItibu.Text = "一部支払"
        Me.chkShaItibu.UseVisualStyleBackColor = True
        '
        'chkShaMi
        '
        Me.chkShaMi.AutoSize = True
        Me.chkShaMi.Location = New System.Drawing.Point(147, 28)
        Me.chkShaMi.Name = "chkShaMi"
        Me.chkShaMi.Size = New System.Drawing.Size(82, 17)
        Me.chkShaMi.TabIndex = 0
        Me.chkShaMi.Text = "未支払分"
        Me.chkShaMi.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn1)
        Me.pnlTudo.Controls.Add(Me.chkShaAll)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn2)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn3)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn4)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtSirskKbn5)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblSirskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.chkShaItibu)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Controls.Add(Me.chkShaMi)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(700, 100)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.DropDown.AllowDrop = False
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn1.Location = New System.Drawing.Point(180, 70)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn1.TabIndex = 4
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.DropDown.AllowDrop = False
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn2.Location = New System.Drawing.Point(290, 70)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 5
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.DropDown.AllowDrop = False
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn3.Location = New System.Drawing.Point(404, 70)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 6
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(562, 73)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 20
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.DropDown.AllowDrop = False
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn4.Location = New System.Drawing.Point(523, 70)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn4.TabIndex = 7
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(440, 73)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 22
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.DropDown.AllowDrop = False
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn5.Location = New System.Drawing.Point(645, 70)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 8
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(325, 73)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 23
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(210, 73)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 21
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(102, 73)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 19
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(21, 70)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "仕入先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(21, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "支払先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(208, 51)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 12
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(147, 48)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        Me.txtTanCd.TabIndex = 3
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
        'FRM_LS34_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(708, 344)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LS34_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "未払金元帳　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtSirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn3 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtSirskKbn4 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtSirskKbn5 As Ctl_GcColorText
    Friend WithEvents lblSirskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_StartZan0 As Ctl_ColorCheck
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radDenkeiBoth As Ctl_ColorRadio
    Friend WithEvents radDenkeiDenpyo As Ctl_ColorRadio
    Friend WithEvents radDenKeiMeisai As Ctl_ColorRadio
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents chkShaAll As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radJisyaKomi As Ctl_ColorRadio
    Friend WithEvents radJisyaNomi As Ctl_ColorRadio
    Friend WithEvents radJisyaNasi As Ctl_ColorRadio
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkShaItibu As Ctl_ColorCheck
    Friend WithEvents chkShaMi As Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radCyokusousaki As Ctl_ColorRadio
    Friend WithEvents radSirsk_CdNm As Ctl_ColorRadio
End Class
