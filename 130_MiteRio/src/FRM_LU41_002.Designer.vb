<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU41_002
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
        Dim NumberSignDisplayField37 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField38 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU41_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.pnlKoteiSuii = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkSuii_AllZero = New Ctl_ColorCheck()
        Me.pnlKoteiJuni = New System.Windows.Forms.Panel()
        Me.txtJuni_Kensu = New Ctl_GcColorNum(Me.components)
        Me.SpinButton1 = New GrapeCity.Win.Editors.SpinButton()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkJuni_Zero = New Ctl_ColorCheck()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.pnlTudoSuii = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtSuii_TokTanCd = New Ctl_GcCdBox(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radSuii_JisyaAri = New Ctl_ColorRadio()
        Me.radSuii_JisyaNasi = New Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlTudoJuni = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radJuni_JisyaAri = New Ctl_ColorRadio()
        Me.radJuni_JisyaNasi = New Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.radJuni_JuniCd = New Ctl_ColorRadio()
        Me.radJuni_JuniBest = New Ctl_ColorRadio()
        Me.radJuni_JuniWorst = New Ctl_ColorRadio()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.pnlKoteiSuii.SuspendLayout()
        Me.pnlKoteiJuni.SuspendLayout()
        CType(Me.txtJuni_Kensu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTudo.SuspendLayout()
        Me.pnlTudoSuii.SuspendLayout()
        CType(Me.txtSuii_TokTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.pnlTudoJuni.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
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
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 247)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 47)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(580, 11)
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
        Me.cboPrinter.Size = New System.Drawing.Size(234, 19)
        Me.cboPrinter.TabIndex = 1
        Me.cboPrinter.Visible = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(479, 11)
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
        Me.lblNoUsed14.Visible = False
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
        Me.lblPrinter.Visible = False
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.pnlKoteiSuii)
        Me.pnlKotei.Controls.Add(Me.pnlKoteiJuni)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 120)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 121)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'pnlKoteiSuii
        '
        Me.pnlKoteiSuii.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKoteiSuii.Controls.Add(Me.Label22)
        Me.pnlKoteiSuii.Controls.Add(Me.Label6)
        Me.pnlKoteiSuii.Controls.Add(Me.chkSuii_AllZero)
        Me.pnlKoteiSuii.Location = New System.Drawing.Point(189, 3)
        Me.pnlKoteiSuii.Name = "pnlKoteiSuii"
        Me.pnlKoteiSuii.Size = New System.Drawing.Size(461, 59)
        Me.pnlKoteiSuii.TabIndex = 1
        Me.pnlKoteiSuii.TabStop = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(93, 11)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "推移表"
        Me.Label22.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "固定条件"
        '
        'chkSuii_AllZero
        '
        Me.chkSuii_AllZero.AutoSize = True
        Me.chkSuii_AllZero.Location = New System.Drawing.Point(19, 31)
        Me.chkSuii_AllZero.Name = "chkSuii_AllZero"
        Me.chkSuii_AllZero.Size = New System.Drawing.Size(250, 17)
        Me.chkSuii_AllZero.TabIndex = 0
        Me.chkSuii_AllZero.Text = "金額が全て０円の場合は出力しない"
        Me.chkSuii_AllZero.UseVisualStyleBackColor = True
        '
        'pnlKoteiJuni
        '
        Me.pnlKoteiJuni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKoteiJuni.Controls.Add(Me.txtJuni_Kensu)
        Me.pnlKoteiJuni.Controls.Add(Me.Label29)
        Me.pnlKoteiJuni.Controls.Add(Me.Label28)
        Me.pnlKoteiJuni.Controls.Add(Me.Label37)
        Me.pnlKoteiJuni.Controls.Add(Me.Label25)
        Me.pnlKoteiJuni.Controls.Add(Me.chkJuni_Zero)
        Me.pnlKoteiJuni.Location = New System.Drawing.Point(13, 35)
        Me.pnlKoteiJuni.Name = "pnlKoteiJuni"
        Me.pnlKoteiJuni.Size = New System.Drawing.Size(687, 100)
        Me.pnlKoteiJuni.TabIndex = 0
        Me.pnlKoteiJuni.TabStop = True
        '
        'txtJuni_Kensu
        '
        Me.txtJuni_Kensu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJuni_Kensu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField38.GroupSizes = New Integer() {3, 3, 0}
        Me.txtJuni_Kensu.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField37, NumberIntegerPartDisplayField38})
        Me.txtJuni_Kensu.Fields.DecimalPart.MaxDigits = 0
        Me.txtJuni_Kensu.Fields.IntegerPart.GroupSizes = New Integer(0) {}
        Me.txtJuni_Kensu.Fields.IntegerPart.MaxDigits = 9
        Me.txtJuni_Kensu.Fields.IntegerPart.MinDigits = 1
        Me.txtJuni_Kensu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJuni_Kensu.HighlightText = True
        Me.txtJuni_Kensu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJuni_Kensu.Location = New System.Drawing.Point(55, 29)
        Me.txtJuni_Kensu.Name = "txtJuni_Kensu"
        Me.txtJuni_Kensu.orgDisableArrowKeys = False
        Me.txtJuni_Kensu.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtJuni_Kensu.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJuni_Kensu.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtJuni_Kensu.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton1})
        Me.txtJuni_Kensu.Size = New System.Drawing.Size(112, 20)
        Me.txtJuni_Kensu.TabIndex = 1
        '
        'SpinButton1
        '
        Me.SpinButton1.Name = "SpinButton1"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(169, 33)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(504, 13)
        Me.Label29.TabIndex = 27
        Me.Label29.Text = "件まで出力。それ以降は「その他」に集約。「0」指定の場合は全件出力します"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 33)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(35, 13)
        Me.Label28.TabIndex = 26
        Me.Label28.Text = "上位"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(82, 9)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(49, 13)
        Me.Label37.TabIndex = 24
        Me.Label37.Text = "順位表"
        Me.Label37.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(63, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "固定条件"
        '
        'chkJuni_Zero
        '
        Me.chkJuni_Zero.AutoSize = True
        Me.chkJuni_Zero.Location = New System.Drawing.Point(29, 51)
        Me.chkJuni_Zero.Name = "chkJuni_Zero"
        Me.chkJuni_Zero.Size = New System.Drawing.Size(236, 17)
        Me.chkJuni_Zero.TabIndex = 2
        Me.chkJuni_Zero.Text = "選択項目が０の場合は出力しない"
        Me.chkJuni_Zero.UseVisualStyleBackColor = True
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
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.pnlTudoSuii)
        Me.pnlTudo.Controls.Add(Me.pnlTudoJuni)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 111)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'pnlTudoSuii
        '
        Me.pnlTudoSuii.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudoSuii.Controls.Add(Me.Label9)
        Me.pnlTudoSuii.Controls.Add(Me.Label15)
        Me.pnlTudoSuii.Controls.Add(Me.lblTanRm)
        Me.pnlTudoSuii.Controls.Add(Me.txtSuii_TokTanCd)
        Me.pnlTudoSuii.Controls.Add(Me.Panel4)
        Me.pnlTudoSuii.Controls.Add(Me.Label8)
        Me.pnlTudoSuii.Controls.Add(Me.Label17)
        Me.pnlTudoSuii.Controls.Add(Me.Label21)
        Me.pnlTudoSuii.Location = New System.Drawing.Point(445, 11)
        Me.pnlTudoSuii.Name = "pnlTudoSuii"
        Me.pnlTudoSuii.Size = New System.Drawing.Size(687, 106)
        Me.pnlTudoSuii.TabIndex = 1
        Me.pnlTudoSuii.TabStop = True
        Me.pnlTudoSuii.Tag = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(136, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(539, 13)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "（得意先別、親得意先別を選択時のみ有効。親得意先別の場合は親得意先の担当者）"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(19, 31)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "得意先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(206, 34)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 33
        Me.lblTanRm.Text = "担当略名"
        '
        'txtSuii_TokTanCd
        '
        Me.txtSuii_TokTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSuii_TokTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSuii_TokTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSuii_TokTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSuii_TokTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSuii_TokTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSuii_TokTanCd.Format = "Aa9#"
        Me.txtSuii_TokTanCd.HighlightText = True
        Me.txtSuii_TokTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSuii_TokTanCd.Location = New System.Drawing.Point(145, 31)
        Me.txtSuii_TokTanCd.MaxLength = 4
        Me.txtSuii_TokTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSuii_TokTanCd.Name = "txtSuii_TokTanCd"
        Me.txtSuii_TokTanCd.orgInvalidCdClear = True
        Me.txtSuii_TokTanCd.orgLabelNm1 = Nothing
        Me.txtSuii_TokTanCd.orgLabelNm2 = Nothing
        Me.txtSuii_TokTanCd.orgLabelRm = Me.lblTanRm
        Me.txtSuii_TokTanCd.orgNeedKeyDownSansyo = True
        Me.txtSuii_TokTanCd.orgNeedValidCheck = True
        Me.txtSuii_TokTanCd.orgNeedZaikoYou = False
        Me.txtSuii_TokTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSuii_TokTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtSuii_TokTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSuii_TokTanCd.TabIndex = 31
        Me.txtSuii_TokTanCd.Text = "1234"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.radSuii_JisyaAri)
        Me.Panel4.Controls.Add(Me.radSuii_JisyaNasi)
        Me.Panel4.Location = New System.Drawing.Point(96, 74)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(289, 19)
        Me.Panel4.TabIndex = 30
        '
        'radSuii_JisyaAri
        '
        Me.radSuii_JisyaAri.AutoSize = True
        Me.radSuii_JisyaAri.Location = New System.Drawing.Point(16, 1)
        Me.radSuii_JisyaAri.Name = "radSuii_JisyaAri"
        Me.radSuii_JisyaAri.Size = New System.Drawing.Size(53, 17)
        Me.radSuii_JisyaAri.TabIndex = 0
        Me.radSuii_JisyaAri.TabStop = True
        Me.radSuii_JisyaAri.Text = "あり"
        Me.radSuii_JisyaAri.UseVisualStyleBackColor = True
        '
        'radSuii_JisyaNasi
        '
        Me.radSuii_JisyaNasi.AutoSize = True
        Me.radSuii_JisyaNasi.Location = New System.Drawing.Point(105, 1)
        Me.radSuii_JisyaNasi.Name = "radSuii_JisyaNasi"
        Me.radSuii_JisyaNasi.Size = New System.Drawing.Size(53, 17)
        Me.radSuii_JisyaNasi.TabIndex = 1
        Me.radSuii_JisyaNasi.TabStop = True
        Me.radSuii_JisyaNasi.Text = "なし"
        Me.radSuii_JisyaNasi.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(19, 74)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "自社出力"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(75, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "推移表"
        Me.Label17.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "都度指定"
        '
        'pnlTudoJuni
        '
        Me.pnlTudoJuni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudoJuni.Controls.Add(Me.Panel1)
        Me.pnlTudoJuni.Controls.Add(Me.Label4)
        Me.pnlTudoJuni.Controls.Add(Me.Panel5)
        Me.pnlTudoJuni.Controls.Add(Me.Label20)
        Me.pnlTudoJuni.Controls.Add(Me.Label5)
        Me.pnlTudoJuni.Controls.Add(Me.Label19)
        Me.pnlTudoJuni.Location = New System.Drawing.Point(9, 31)
        Me.pnlTudoJuni.Name = "pnlTudoJuni"
        Me.pnlTudoJuni.Size = New System.Drawing.Size(430, 86)
        Me.pnlTudoJuni.TabIndex = 0
        Me.pnlTudoJuni.TabStop = True
        Me.pnlTudoJuni.Tag = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radJuni_JisyaAri)
        Me.Panel1.Controls.Add(Me.radJuni_JisyaNasi)
        Me.Panel1.Location = New System.Drawing.Point(98, 53)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(289, 19)
        Me.Panel1.TabIndex = 30
        '
        'radJuni_JisyaAri
        '
        Me.radJuni_JisyaAri.AutoSize = True
        Me.radJuni_JisyaAri.Location = New System.Drawing.Point(16, 1)
        Me.radJuni_JisyaAri.Name = "radJuni_JisyaAri"
        Me.radJuni_JisyaAri.Size = New System.Drawing.Size(53, 17)
        Me.radJuni_JisyaAri.TabIndex = 0
        Me.radJuni_JisyaAri.TabStop = True
        Me.radJuni_JisyaAri.Text = "あり"
        Me.radJuni_JisyaAri.UseVisualStyleBackColor = True
        '
        'radJuni_JisyaNasi
        '
        Me.radJuni_JisyaNasi.AutoSize = True
        Me.radJuni_JisyaNasi.Location = New System.Drawing.Point(105, 1)
        Me.radJuni_JisyaNasi.Name = "radJuni_JisyaNasi"
        Me.radJuni_JisyaNasi.Size = New System.Drawing.Size(53, 17)
        Me.radJuni_JisyaNasi.TabIndex = 1
        Me.radJuni_JisyaNasi.TabStop = True
        Me.radJuni_JisyaNasi.Text = "なし"
        Me.radJuni_JisyaNasi.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(20, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "自社出力"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radJuni_JuniCd)
        Me.Panel5.Controls.Add(Me.radJuni_JuniBest)
        Me.Panel5.Controls.Add(Me.radJuni_JuniWorst)
        Me.Panel5.Location = New System.Drawing.Point(98, 31)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(289, 19)
        Me.Panel5.TabIndex = 28
        '
        'radJuni_JuniCd
        '
        Me.radJuni_JuniCd.AutoSize = True
        Me.radJuni_JuniCd.Location = New System.Drawing.Point(198, 1)
        Me.radJuni_JuniCd.Name = "radJuni_JuniCd"
        Me.radJuni_JuniCd.Size = New System.Drawing.Size(67, 17)
        Me.radJuni_JuniCd.TabIndex = 2
        Me.radJuni_JuniCd.TabStop = True
        Me.radJuni_JuniCd.Text = "コード"
        Me.radJuni_JuniCd.UseVisualStyleBackColor = True
        '
        'radJuni_JuniBest
        '
        Me.radJuni_JuniBest.AutoSize = True
        Me.radJuni_JuniBest.Location = New System.Drawing.Point(16, 1)
        Me.radJuni_JuniBest.Name = "radJuni_JuniBest"
        Me.radJuni_JuniBest.Size = New System.Drawing.Size(67, 17)
        Me.radJuni_JuniBest.TabIndex = 0
        Me.radJuni_JuniBest.TabStop = True
        Me.radJuni_JuniBest.Text = "ベスト"
        Me.radJuni_JuniBest.UseVisualStyleBackColor = True
        '
        'radJuni_JuniWorst
        '
        Me.radJuni_JuniWorst.AutoSize = True
        Me.radJuni_JuniWorst.Location = New System.Drawing.Point(105, 1)
        Me.radJuni_JuniWorst.Name = "radJuni_JuniWorst"
        Me.radJuni_JuniWorst.Size = New System.Drawing.Size(81, 17)
        Me.radJuni_JuniWorst.TabIndex = 1
        Me.radJuni_JuniWorst.TabStop = True
        Me.radJuni_JuniWorst.Text = "ワースト"
        Me.radJuni_JuniWorst.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(20, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "順位"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(75, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "順位表"
        Me.Label5.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "都度指定"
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
        'FRM_LU41_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 299)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU41_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上分析表　帳票種別 詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.pnlKoteiSuii.ResumeLayout(False)
        Me.pnlKoteiSuii.PerformLayout()
        Me.pnlKoteiJuni.ResumeLayout(False)
        Me.pnlKoteiJuni.PerformLayout()
        CType(Me.txtJuni_Kensu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        Me.pnlTudoSuii.ResumeLayout(False)
        Me.pnlTudoSuii.PerformLayout()
        CType(Me.txtSuii_TokTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlTudoJuni.ResumeLayout(False)
        Me.pnlTudoJuni.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlPrinter As Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents lblNoUsed14 As Label
    Friend WithEvents lblPrinter As Label
    Friend WithEvents pnlKotei As Panel
    Friend WithEvents lblKotei As Label
    Friend WithEvents pnlTudo As Panel
    Friend WithEvents lblTudoSitei As Label
    Friend WithEvents pnlTudoJuni As Panel
    Friend WithEvents Label19 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents radJuni_JisyaAri As Ctl_ColorRadio
    Friend WithEvents radJuni_JisyaNasi As Ctl_ColorRadio
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents radJuni_JuniCd As Ctl_ColorRadio
    Friend WithEvents radJuni_JuniBest As Ctl_ColorRadio
    Friend WithEvents radJuni_JuniWorst As Ctl_ColorRadio
    Friend WithEvents Label20 As Label
    Friend WithEvents pnlTudoSuii As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtSuii_TokTanCd As Ctl_GcCdBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents radSuii_JisyaAri As Ctl_ColorRadio
    Friend WithEvents radSuii_JisyaNasi As Ctl_ColorRadio
    Friend WithEvents Label8 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents pnlKoteiSuii As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents chkSuii_AllZero As Ctl_ColorCheck
    Friend WithEvents pnlKoteiJuni As Panel
    Friend WithEvents Label28 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents chkJuni_Zero As Ctl_ColorCheck
    Friend WithEvents Label9 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents txtJuni_Kensu As Ctl_GcColorNum
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
End Class
