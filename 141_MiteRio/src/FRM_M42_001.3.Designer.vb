Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim NumberSignDisplayField5 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField()
        Dim NumberIntegerPartDisplayField5 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField()
        '
        'txtFbBankkn
        '
        Me.txtFbBankkn.Location = New System.Drawing.Point(525, 50)
        Me.txtFbBankkn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFbBankkn.Name = "txtFbBankkn"
        Me.txtFbBankkn.Size = New System.Drawing.Size(115, 19)
        Me.txtFbBankkn.TabIndex = 73
        '
        'lblFbKozaKn
        '
        Me.lblFbKozaKn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbKozaKn.ForeColor = System.Drawing.Color.Black
        Me.lblFbKozaKn.Location = New System.Drawing.Point(9, 136)
        Me.lblFbKozaKn.Name = "lblFbKozaKn"
        Me.lblFbKozaKn.Size = New System.Drawing.Size(123, 19)
        Me.lblFbKozaKn.TabIndex = 241
        Me.lblFbKozaKn.Text = "FB口座名義カナ"
        Me.lblFbKozaKn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbBankNm
        '
        Me.txtFbBankNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbBankNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbBankNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbBankNm.DropDown.AllowDrop = False
        Me.txtFbBankNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFbBankNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbBankNm.HighlightText = True
        Me.txtFbBankNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFbBankNm.Location = New System.Drawing.Point(132, 52)
        Me.txtFbBankNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFbBankNm.Name = "txtFbBankNm"
        Me.txtFbBankNm.Size = New System.Drawing.Size(231, 19)
        Me.txtFbBankNm.TabIndex = 72
        Me.txtFbBankNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblFbTesuryoFl
        '
        Me.lblFbTesuryoFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbTesuryoFl.ForeColor = System.Drawing.Color.Black
        Me.lblFbTesuryoFl.Location = New System.Drawing.Point(9, 157)
        Me.lblFbTesuryoFl.Name = "lblFbTesuryoFl"
        Me.lblFbTesuryoFl.Size = New System.Drawing.Size(123, 19)
        Me.lblFbTesuryoFl.TabIndex = 242
        Me.lblFbTesuryoFl.Text = "振込手数料計算"
        Me.lblFbTesuryoFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFbBankCd
        '
        Me.txtFbBankCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFbBankCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFbBankCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFbBankCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFbBankCd.DropDown.AllowDrop = False
        Me.txtFbBankCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFbBankCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFbBankCd.Format = "9"
        Me.txtFbBankCd.HighlightText = True
        Me.txtFbBankCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFbBankCd.Location = New System.Drawing.Point(132, 31)
        Me.txtFbBankCd.MaxLength = 4
        Me.txtFbBankCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFbBankCd.Name = "txtFbBankCd"
        Me.txtFbBankCd.Size = New System.Drawing.Size(41, 19)
        Me.txtFbBankCd.TabIndex = 71
        Me.txtFbBankCd.Text = "1234"
        '
        'chkFbFl
        '
        Me.chkFbFl.AutoSize = True
        Me.chkFbFl.Location = New System.Drawing.Point(138, 12)
        Me.chkFbFl.Name = "chkFbFl"
        Me.chkFbFl.Size = New System.Drawing.Size(152, 17)
        Me.chkFbFl.TabIndex = 70
        Me.chkFbFl.Text = "FBデータを作成する"
        Me.chkFbFl.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(402, 134)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(123, 19)
        Me.Label52.TabIndex = 247
        Me.Label52.Text = "自社口座との関係"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFbBankkn
        '
        Me.lblFbBankkn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbBankkn.ForeColor = System.Drawing.Color.Black
        Me.lblFbBankkn.Location = New System.Drawing.Point(402, 50)
        Me.lblFbBankkn.Name = "lblFbBankkn"
        Me.lblFbBankkn.Size = New System.Drawing.Size(123, 19)
        Me.lblFbBankkn.TabIndex = 244
        Me.lblFbBankkn.Text = "FB銀行カナ"
        Me.lblFbBankkn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFbFuriHouFl
        '
        Me.lblFbFuriHouFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbFuriHouFl.ForeColor = System.Drawing.Color.Black
        Me.lblFbFuriHouFl.Location = New System.Drawing.Point(402, 155)
        Me.lblFbFuriHouFl.Name = "lblFbFuriHouFl"
        Me.lblFbFuriHouFl.Size = New System.Drawing.Size(123, 19)
        Me.lblFbFuriHouFl.TabIndex = 247
        Me.lblFbFuriHouFl.Text = "振込方法"
        Me.lblFbFuriHouFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFbSitenKn
        '
        Me.lblFbSitenKn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbSitenKn.ForeColor = System.Drawing.Color.Black
        Me.lblFbSitenKn.Location = New System.Drawing.Point(402, 92)
        Me.lblFbSitenKn.Name = "lblFbSitenKn"
        Me.lblFbSitenKn.Size = New System.Drawing.Size(123, 19)
        Me.lblFbSitenKn.TabIndex = 245
        Me.lblFbSitenKn.Text = "FB銀行支店カナ"
        Me.lblFbSitenKn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFbKozaSyu
        '
        Me.lblFbKozaSyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFbKozaSyu.ForeColor = System.Drawing.Color.Black
        Me.lblFbKozaSyu.Location = New System.Drawing.Point(200, 115)
        Me.lblFbKozaSyu.Name = "lblFbKozaSyu"
        Me.lblFbKozaSyu.Size = New System.Drawing.Size(90, 19)
        Me.lblFbKozaSyu.TabIndex = 246
        Me.lblFbKozaSyu.Text = "FB口座種別"
        Me.lblFbKozaSyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetu_Kaikei
        '
        Me.pnlKobetu_Kaikei.Controls.Add(Me.lblYayoiHjo)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.txtYayoiHjo)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.Label29)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.txtBugyoTorisk)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.txtDaijinHjo)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.lblBugyoTorisk)
        Me.pnlKobetu_Kaikei.Controls.Add(Me.lblDaijinHjo)
        Me.pnlKobetu_Kaikei.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu_Kaikei.Location = New System.Drawing.Point(0, 592)
        Me.pnlKobetu_Kaikei.Name = "pnlKobetu_Kaikei"
        Me.pnlKobetu_Kaikei.Size = New System.Drawing.Size(734, 59)
        Me.pnlKobetu_Kaikei.TabIndex = 3
        '
        'lblYayoiHjo
        '
        Me.lblYayoiHjo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblYayoiHjo.ForeColor = System.Drawing.Color.Black
        Me.lblYayoiHjo.Location = New System.Drawing.Point(9, 16)
        Me.lblYayoiHjo.Name = "lblYayoiHjo"
        Me.lblYayoiHjo.Size = New System.Drawing.Size(95, 19)
        Me.lblYayoiHjo.TabIndex = 178
        Me.lblYayoiHjo.Text = "弥生補助"
        Me.lblYayoiHjo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYayoiHjo
        '
        Me.txtYayoiHjo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtYayoiHjo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYayoiHjo.DropDown.AllowDrop = False
        Me.txtYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtYayoiHjo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtYayoiHjo.HighlightText = True
        Me.txtYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYayoiHjo.Location = New System.Drawing.Point(103, 16)
        Me.txtYayoiHjo.MaxLength = 24
        Me.txtYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtYayoiHjo.Name = "txtYayoiHjo"
        Me.txtYayoiHjo.Size = New System.Drawing.Size(199, 19)
        Me.txtYayoiHjo.TabIndex = 62
        Me.txtYayoiHjo.Text = "52"
        '
        'Label29
        '
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(0, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(745, 2)
        Me.Label29.TabIndex = 192
        '
        'txtBugyoTorisk
        '
        Me.txtBugyoTorisk.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBugyoTorisk.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBugyoTorisk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtBugyoTorisk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtBugyoTorisk.DropDown.AllowDrop = False
        Me.txtBugyoTorisk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBugyoTorisk.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBugyoTorisk.HighlightText = True
        Me.txtBugyoTorisk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(497, 16)
        Me.txtBugyoTorisk.MaxLength = 20
        Me.txtBugyoTorisk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(117, 19)
        Me.txtBugyoTorisk.TabIndex = 64
        Me.txtBugyoTorisk.Text = "54"
        '
        'txtDaijinHjo
        '
        Me.txtDaijinHjo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDaijinHjo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDaijinHjo.DropDown.AllowDrop = False
        Me.txtDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDaijinHjo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDaijinHjo.HighlightText = True
        Me.txtDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDaijinHjo.Location = New System.Drawing.Point(498, 26)
        Me.txtDaijinHjo.MaxLength = 20
        Me.txtDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDaijinHjo.Name = "txtDaijinHjo"
        Me.txtDaijinHjo.Size = New System.Drawing.Size(57, 19)
        Me.txtDaijinHjo.TabIndex = 65
        Me.txtDaijinHjo.Text = "1234"
        '
        'lblBugyoTorisk
        '
        Me.lblBugyoTorisk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBugyoTorisk.ForeColor = System.Drawing.Color.Black
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(402, 16)
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(95, 19)
        Me.lblBugyoTorisk.TabIndex = 179
        Me.lblBugyoTorisk.Text = "奉行取引先"
        Me.lblBugyoTorisk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDaijinHjo
        '
        Me.lblDaijinHjo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDaijinHjo.ForeColor = System.Drawing.Color.Black
        Me.lblDaijinHjo.Location = New System.Drawing.Point(402, 26)
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Size = New System.Drawing.Size(95, 19)
        Me.lblDaijinHjo.TabIndex = 179
        Me.lblDaijinHjo.Text = "大蔵大臣補助"
        Me.lblDaijinHjo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Label34)
        Me.Panel9.Controls.Add(Me.Label80)
        Me.Panel9.Controls.Add(Me.txtSousaiTokskCd)
        Me.Panel9.Controls.Add(Me.lblSousaiTokskRm)
        Me.Panel9.Controls.Add(Me.cboSirskSyubetu)
        Me.Panel9.Controls.Add(Me.Label77)
        Me.Panel9.Controls.Add(Me.Label40)
        Me.Panel9.Controls.Add(Me.Label39)
        Me.Panel9.Controls.Add(Me.Label12)
        Me.Panel9.Controls.Add(Me.Label38)
        Me.Panel9.Controls.Add(Me.Label21)
        Me.Panel9.Controls.Add(Me.cboKngHsuFl)
        Me.Panel9.Controls.Add(Me.cboTaxHsuFl)
        Me.Panel9.Controls.Add(Me.txtKozaCd)
        Me.Panel9.Controls.Add(Me.cboGenkakeFl)
        Me.Panel9.Controls.Add(Me.cboTaxProcFl)
        Me.Panel9.Controls.Add(Me.cboTesuuryoFl)
        Me.Panel9.Controls.Add(Me.Label71)
        Me.Panel9.Controls.Add(Me.txtTegataSite)
        Me.Panel9.Controls.Add(Me.Label32)
        Me.Panel9.Controls.Add(Me.Label73)
        Me.Panel9.Controls.Add(Me.lblKozaNm)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 467)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(734, 125)
        Me.Panel9.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(9, 12)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(95, 19)
        Me.Label34.TabIndex = 130
        Me.Label34.Text = "税処理区分"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label80.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Black
        Me.Label80.Location = New System.Drawing.Point(402, 96)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(95, 19)
        Me.Label80.TabIndex = 227
        Me.Label80.Text = "相殺得意先"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSousaiTokskCd
        '
        Me.txtSousaiTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSousaiTokskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSousaiTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSousaiTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSousaiTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSousaiTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSousaiTokskCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSousaiTokskCd.Format = "Aa9#"
        Me.txtSousaiTokskCd.HighlightText = True
        Me.txtSousaiTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSousaiTokskCd.Location = New System.Drawing.Point(498, 96)
        Me.txtSousaiTokskCd.MaxLength = 14
        Me.txtSousaiTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSousaiTokskCd.Name = "txtSousaiTokskCd"
        Me.txtSousaiTokskCd.orgInvalidCdClear = True
        Me.txtSousaiTokskCd.orgLabelNm1 = Nothing
        Me.txtSousaiTokskCd.orgLabelNm2 = Nothing
        Me.txtSousaiTokskCd.orgLabelRm = Me.lblSousaiTokskRm
        Me.txtSousaiTokskCd.orgNeedKeyDownSansyo = True
        Me.txtSousaiTokskCd.orgNeedValidCheck = True
        Me.txtSousaiTokskCd.orgNeedZaikoYou = False
        Me.txtSousaiTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSousaiTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtSousaiTokskCd.Size = New System.Drawing.Size(135, 19)
        Me.txtSousaiTokskCd.TabIndex = 57
        Me.txtSousaiTokskCd.Text = "12345678901234"
        '
        'lblSousaiTokskRm
        '
        Me.lblSousaiTokskRm.AutoSize = True
        Me.lblSousaiTokskRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSousaiTokskRm.Location = New System.Drawing.Point(635, 99)
        Me.lblSousaiTokskRm.Name = "lblSousaiTokskRm"
        Me.lblSousaiTokskRm.Size = New System.Drawing.Size(105, 13)
        Me.lblSousaiTokskRm.TabIndex = 226
        Me.lblSousaiTokskRm.Text = "相殺得意先略名"
        Me.lblSousaiTokskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSirskSyubetu
        '
        Me.cboSirskSyubetu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSirskSyubetu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSirskSyubetu.DropDown.AllowResize = False
        Me.cboSirskSyubetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSirskSyubetu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSirskSyubetu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSirskSyubetu.ListHeaderPane.Visible = False
        Me.cboSirskSyubetu.Location = New System.Drawing.Point(498, 54)
        Me.cboSirskSyubetu.Name = "cboSirskSyubetu"
        Me.cboSirskSyubetu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSirskSyubetu.Size = New System.Drawing.Size(128, 19)
        Me.cboSirskSyubetu.TabIndex = 53
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(564, 78)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(21, 13)
        Me.Label77.TabIndex = 203
        Me.Label77.Text = "日"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(402, 33)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(95, 19)
        Me.Label40.TabIndex = 133
        Me.Label40.Text = "金額端数区分"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(9, 33)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(95, 19)
        Me.Label39.TabIndex = 134
        Me.Label39.Text = "税端数区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(402, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 19)
        Me.Label12.TabIndex = 87
        Me.Label12.Text = "仕入先種別"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(402, 12)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(95, 19)
        Me.Label38.TabIndex = 132
        Me.Label38.Text = "現掛区分"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label38.Visible = False
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(0, 4)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(745, 2)
        Me.Label21.TabIndex = 191
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKngHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKngHsuFl.DropDown.AllowResize = False
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKngHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        Me.cboKngHsuFl.Location = New System.Drawing.Point(498, 33)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(128, 19)
        Me.cboKngHsuFl.TabIndex = 52
        '
        'cboTaxHsuFl
        '
        Me.cboTaxHsuFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaxHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxHsuFl.DropDown.AllowResize = False
        Me.cboTaxHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxHsuFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaxHsuFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxHsuFl.ListHeaderPane.Visible = False
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(103, 33)
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboTaxHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTaxHsuFl.TabIndex = 51
        '
        'txtKozaCd
        '
        Me.txtKozaCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKozaCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKozaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKozaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKozaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKozaCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKozaCd.Format = "Aa9"
        Me.txtKozaCd.HighlightText = True
        Me.txtKozaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKozaCd.Location = New System.Drawing.Point(103, 96)
        Me.txtKozaCd.MaxLength = 7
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
        Me.txtKozaCd.TabIndex = 56
        Me.txtKozaCd.Text = "1234"
        '
        'lblKozaNm
        '
        Me.lblKozaNm.AutoSize = True
        Me.lblKozaNm.Location = New System.Drawing.Point(187, 99)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(217, 13)
        Me.lblKozaNm.TabIndex = 194
        Me.lblKozaNm.Text = "口座名４５６７８９０１２３４５"
        Me.lblKozaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboGenkakeFl
        '
        Me.cboGenkakeFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboGenkakeFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkakeFl.DropDown.AllowResize = False
        Me.cboGenkakeFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkakeFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboGenkakeFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboGenkakeFl.ListHeaderPane.Visible = False
        Me.cboGenkakeFl.Location = New System.Drawing.Point(498, 12)
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboGenkakeFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkakeFl.Size = New System.Drawing.Size(128, 19)
        Me.cboGenkakeFl.TabIndex = 50
        Me.cboGenkakeFl.Visible = False
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(103, 12)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTaxProcFl.TabIndex = 49
        '
        'cboTesuuryoFl
        '
        Me.cboTesuuryoFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTesuuryoFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTesuuryoFl.DropDown.AllowResize = False
        Me.cboTesuuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTesuuryoFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTesuuryoFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTesuuryoFl.ListHeaderPane.Visible = False
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(103, 75)
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboTesuuryoFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(135, 19)
        Me.cboTesuuryoFl.TabIndex = 54
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(9, 75)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(95, 19)
        Me.Label71.TabIndex = 174
        Me.Label71.Text = "手数料負担"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTegataSite
        '
        Me.txtTegataSite.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTegataSite.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        NumberIntegerPartDisplayField5.GroupSizes = New Integer() {0}
        Me.txtTegataSite.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField5, NumberIntegerPartDisplayField5})
        Me.txtTegataSite.DropDown.AllowDrop = False
        Me.txtTegataSite.Fields.DecimalPart.MaxDigits = 0
        Me.txtTegataSite.Fields.IntegerPart.GroupSizes = New Integer() {0}
        Me.txtTegataSite.Fields.IntegerPart.MaxDigits = 9
        Me.txtTegataSite.Fields.IntegerPart.MinDigits = 1
        Me.txtTegataSite.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTegataSite.HighlightText = True
        Me.txtTegataSite.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegataSite.Location = New System.Drawing.Point(498, 75)
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.txtTegataSite.orgDisableArrowKeys = False
        Me.txtTegataSite.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTegataSite.orgMaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtTegataSite.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTegataSite.Size = New System.Drawing.Size(63, 19)
        Me.txtTegataSite.Spin.AllowSpin = False
        Me.txtTegataSite.Spin.SpinOnKeys = False
        Me.txtTegataSite.Spin.SpinOnWheel = False
        Me.txtTegataSite.Spin.Wrap = False
        Me.txtTegataSite.TabIndex = 55
        Me.txtTegataSite.Value = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(9, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(95, 19)
        Me.Label32.TabIndex = 174
        Me.Label32.Text = "取引口座"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(402, 75)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(95, 19)
        Me.Label73.TabIndex = 176
        Me.Label73.Text = "手形サイト"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Controls.Add(Me.lblSihskRm)
        Me.Panel8.Controls.Add(Me.txtKaisyuCdTudo)
        Me.Panel8.Controls.Add(Me.txtSihskCd)
        Me.Panel8.Controls.Add(Me.lblKaisyuTudo)
        Me.Panel8.Controls.Add(Me.Label51)
        Me.Panel8.Controls.Add(Me.chkOyaFl)
        Me.Panel8.Controls.Add(Me.Label50)
        Me.Panel8.Controls.Add(Me.Label49)
        Me.Panel8.Controls.Add(Me.pnlSime)
        Me.Panel8.Controls.Add(Me.Label45)
        Me.Panel8.Controls.Add(Me.btnYoteiKakunin)
        Me.Panel8.Controls.Add(Me.cboSimeYmd1)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd3)
        Me.Panel8.Controls.Add(Me.cboSimeYmd2)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd2)
        Me.Panel8.Controls.Add(Me.cboSimeYmd3)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd1)
        Me.Panel8.Controls.Add(Me.Label47)
        Me.Panel8.Controls.Add(Me.Label46)
        Me.Panel8.Controls.Add(Me.Label15)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 322)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(734, 145)
        Me.Panel8.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(9, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 19)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "支払先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSihskRm
        '
        Me.lblSihskRm.AutoSize = True
        Me.lblSihskRm.Location = New System.Drawing.Point(450, 16)
        Me.lblSihskRm.Name = "lblSihskRm"
        Me.lblSihskRm.Size = New System.Drawing.Size(119, 13)
        Me.lblSihskRm.TabIndex = 42
        Me.lblSihskRm.Text = "支払先略名８９０"
        '
        'txtKaisyuCdTudo
        '
        Me.txtKaisyuCdTudo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKaisyuCdTudo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKaisyuCdTudo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCdTudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCdTudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCdTudo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuCdTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCdTudo.Format = "Aa9#"
        Me.txtKaisyuCdTudo.HighlightText = True
        Me.txtKaisyuCdTudo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(459, 35)
        Me.txtKaisyuCdTudo.MaxLength = 4
        Me.txtKaisyuCdTudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.orgInvalidCdClear = True
        Me.txtKaisyuCdTudo.orgLabelNm1 = Nothing
        Me.txtKaisyuCdTudo.orgLabelNm2 = Nothing
        Me.txtKaisyuCdTudo.orgLabelRm = Nothing
        Me.txtKaisyuCdTudo.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCdTudo.orgNeedValidCheck = True
        Me.txtKaisyuCdTudo.orgNeedZaikoYou = False
        Me.txtKaisyuCdTudo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCdTudo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCdTudo.TabIndex = 36
        Me.txtKaisyuCdTudo.Text = "1234"
        '
        'txtSihskCd
        '
        Me.txtSihskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSihskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSihskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSihskCd.Format = "Aa9#"
        Me.txtSihskCd.HighlightText = True
        Me.txtSihskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCd.Location = New System.Drawing.Point(311, 13)
        Me.txtSihskCd.MaxLength = 14
        Me.txtSihskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCd.Name = "txtSihskCd"
        Me.txtSihskCd.orgInvalidCdClear = True
        Me.txtSihskCd.orgLabelNm1 = Nothing
        Me.txtSihskCd.orgLabelNm2 = Nothing
        Me.txtSihskCd.orgLabelRm = Me.lblSihskRm
        Me.txtSihskCd.orgNeedKeyDownSansyo = True
        Me.txtSihskCd.orgNeedValidCheck = False
        Me.txtSihskCd.orgNeedZaikoYou = False
        Me.txtSihskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCd.Size = New System.Drawing.Size(135, 19)
        Me.txtSihskCd.TabIndex = 34
        Me.txtSihskCd.Text = "1234567"
        '
        'lblKaisyuTudo
        '
        Me.lblKaisyuTudo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuTudo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisyuTudo.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(380, 35)
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(79, 19)
        Me.lblKaisyuTudo.TabIndex = 229
        Me.lblKaisyuTudo.Text = "決済方法"
        Me.lblKaisyuTudo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(58, 117)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(44, 19)
        Me.Label51.TabIndex = 136
        Me.Label51.Text = "締３"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkOyaFl
        '
        Me.chkOyaFl.AutoSize = True
        Me.chkOyaFl.Checked = True
        Me.chkOyaFl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOyaFl.Location = New System.Drawing.Point(108, 15)
        Me.chkOyaFl.Name = "chkOyaFl"
        Me.chkOyaFl.Size = New System.Drawing.Size(166, 17)
        Me.chkOyaFl.TabIndex = 33
        Me.chkOyaFl.Text = "支払先として使用する"
        Me.chkOyaFl.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(58, 96)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(44, 19)
        Me.Label50.TabIndex = 139
        Me.Label50.Text = "締２"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(58, 76)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(44, 19)
        Me.Label49.TabIndex = 138
        Me.Label49.Text = "締１"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSime
        '
        Me.pnlSime.Controls.Add(Me.radSimeTuki)
        Me.pnlSime.Controls.Add(Me.radSimeSyu)
        Me.pnlSime.Controls.Add(Me.radSimeTudo)
        Me.pnlSime.Location = New System.Drawing.Point(104, 35)
        Me.pnlSime.Name = "pnlSime"
        Me.pnlSime.Size = New System.Drawing.Size(268, 19)
        Me.pnlSime.TabIndex = 35
        '
        'radSimeTuki
        '
        Me.radSimeTuki.AutoSize = True
        Me.radSimeTuki.Location = New System.Drawing.Point(9, 1)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(67, 17)
        Me.radSimeTuki.TabIndex = 0
        Me.radSimeTuki.TabStop = True
        Me.radSimeTuki.Text = "月締め"
        Me.radSimeTuki.UseVisualStyleBackColor = True
        '
        'radSimeSyu
        '
        Me.radSimeSyu.AutoSize = True
        Me.radSimeSyu.Location = New System.Drawing.Point(99, 1)
        Me.radSimeSyu.Name = "radSimeSyu"
        Me.radSimeSyu.Size = New System.Drawing.Size(67, 17)
        Me.radSimeSyu.TabIndex = 1
        Me.radSimeSyu.TabStop = True
        Me.radSimeSyu.Text = "週締め"
        Me.radSimeSyu.UseVisualStyleBackColor = True
        '
        'radSimeTudo
        '
        Me.radSimeTudo.AutoSize = True
        Me.radSimeTudo.Location = New System.Drawing.Point(181, 1)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(81, 17)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.TabStop = True
        Me.radSimeTudo.Text = "都度支払"
        Me.radSimeTudo.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(9, 36)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(95, 19)
        Me.Label45.TabIndex = 131
        Me.Label45.Text = "締切"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnYoteiKakunin
        '
        Me.btnYoteiKakunin.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYoteiKakunin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYoteiKakunin.ForeColor = System.Drawing.Color.White
        Me.btnYoteiKakunin.Location = New System.Drawing.Point(596, 9)
        Me.btnYoteiKakunin.Name = "btnYoteiKakunin"
        Me.btnYoteiKakunin.Size = New System.Drawing.Size(114, 23)
        Me.btnYoteiKakunin.TabIndex = 224
        Me.btnYoteiKakunin.TabStop = False
        Me.btnYoteiKakunin.Text = "決済予定確認(&Y)"
        Me.btnYoteiKakunin.UseVisualStyleBackColor = False
        '
        'cboSimeYmd1
        '
        Me.cboSimeYmd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSimeYmd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd1.DropDown.AllowResize = False
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSimeYmd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd1.ListHeaderPane.Visible = False
        Me.cboSimeYmd1.Location = New System.Drawing.Point(103, 76)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd1.TabIndex = 37
        '
        'txtKaisyuCd3
        '
        Me.txtKaisyuCd3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKaisyuCd3.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKaisyuCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuCd3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd3.Format = "Aa9#"
        Me.txtKaisyuCd3.HighlightText = True
        Me.txtKaisyuCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd3.Location = New System.Drawing.Point(153, 116)
        Me.txtKaisyuCd3.MaxLength = 4
        Me.txtKaisyuCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd3.Name = "txtKaisyuCd3"
        Me.txtKaisyuCd3.orgInvalidCdClear = True
        Me.txtKaisyuCd3.orgLabelNm1 = Nothing
        Me.txtKaisyuCd3.orgLabelNm2 = Nothing
        Me.txtKaisyuCd3.orgLabelRm = Nothing
        Me.txtKaisyuCd3.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd3.orgNeedValidCheck = True
        Me.txtKaisyuCd3.orgNeedZaikoYou = False
        Me.txtKaisyuCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd3.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd3.TabIndex = 42
        Me.txtKaisyuCd3.Text = "1234"
        '
        'cboSimeYmd2
        '
        Me.cboSimeYmd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSimeYmd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd2.DropDown.AllowResize = False
        Me.cboSimeYmd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSimeYmd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd2.ListHeaderPane.Visible = False
        Me.cboSimeYmd2.Location = New System.Drawing.Point(103, 96)
        Me.cboSimeYmd2.Name = "cboSimeYmd2"
        Me.cboSimeYmd2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd2.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd2.TabIndex = 39
        '
        'txtKaisyuCd2
        '
        Me.txtKaisyuCd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKaisyuCd2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKaisyuCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuCd2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd2.Format = "Aa9#"
        Me.txtKaisyuCd2.HighlightText = True
        Me.txtKaisyuCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd2.Location = New System.Drawing.Point(153, 96)
        Me.txtKaisyuCd2.MaxLength = 4
        Me.txtKaisyuCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd2.Name = "txtKaisyuCd2"
        Me.txtKaisyuCd2.orgInvalidCdClear = True
        Me.txtKaisyuCd2.orgLabelNm1 = Nothing
        Me.txtKaisyuCd2.orgLabelNm2 = Nothing
        Me.txtKaisyuCd2.orgLabelRm = Nothing
        Me.txtKaisyuCd2.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd2.orgNeedValidCheck = True
        Me.txtKaisyuCd2.orgNeedZaikoYou = False
        Me.txtKaisyuCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd2.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd2.TabIndex = 40
        Me.txtKaisyuCd2.Text = "1234"
        '
        'cboSimeYmd3
        '
        Me.cboSimeYmd3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSimeYmd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd3.DropDown.AllowResize = False
        Me.cboSimeYmd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSimeYmd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd3.ListHeaderPane.Visible = False
        Me.cboSimeYmd3.Location = New System.Drawing.Point(103, 117)
        Me.cboSimeYmd3.Name = "cboSimeYmd3"
        Me.cboSimeYmd3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd3.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd3.TabIndex = 41
        '
        'txtKaisyuCd1
        '
        Me.txtKaisyuCd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKaisyuCd1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKaisyuCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuCd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd1.Format = "Aa9#"
        Me.txtKaisyuCd1.HighlightText = True
        Me.txtKaisyuCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(153, 76)
        Me.txtKaisyuCd1.MaxLength = 4
        Me.txtKaisyuCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.orgInvalidCdClear = True
        Me.txtKaisyuCd1.orgLabelNm1 = Nothing
        Me.txtKaisyuCd1.orgLabelNm2 = Nothing
        Me.txtKaisyuCd1.orgLabelRm = Nothing
        Me.txtKaisyuCd1.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd1.orgNeedValidCheck = True
        Me.txtKaisyuCd1.orgNeedZaikoYou = False
        Me.txtKaisyuCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd1.TabIndex = 38
        Me.txtKaisyuCd1.Text = "1234"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label47.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(153, 58)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(60, 17)
        Me.Label47.TabIndex = 216
        Me.Label47.Text = "決済方法"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(105, 58)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(45, 17)
        Me.Label46.TabIndex = 215
        Me.Label46.Text = "締日"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(3, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(745, 2)
        Me.Label15.TabIndex = 189
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtBikou3)
        Me.Panel6.Controls.Add(Me.lblTanRm)
        Me.Panel6.Controls.Add(Me.txtBikou2)
        Me.Panel6.Controls.Add(Me.Label37)
        Me.Panel6.Controls.Add(Me.Label35)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.txtEigTntCd)
        Me.Panel6.Controls.Add(Me.cboSiyoKbn)
        Me.Panel6.Controls.Add(Me.txtTelno)
        Me.Panel6.Controls.Add(Me.pnlGaikoku)
        Me.Panel6.Controls.Add(Me.txtFaxno)
        Me.Panel6.Controls.Add(Me.lblTukaCd_Title)
        Me.Panel6.Controls.Add(Me.txtAdr2)
        Me.Panel6.Controls.Add(Me.lblGaikoku_Title)
        Me.Panel6.Controls.Add(Me.txtAdr4)
        Me.Panel6.Controls.Add(Me.txtTukaCd)
        Me.Panel6.Controls.Add(Me.txtAdr1)
        Me.Panel6.Controls.Add(Me.txtAdr3)
        Me.Panel6.Controls.Add(Me.txtKm)
        Me.Panel6.Controls.Add(Me.txtMail)
        Me.Panel6.Controls.Add(Me.txtUrl)
        Me.Panel6.Controls.Add(Me.txtRm)
        Me.Panel6.Controls.Add(Me.Label14)
    End Sub
End Class
