Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'txtMitNoTo
        '
        Me.txtMitNoTo.Location = New System.Drawing.Point(211, 27)
        Me.txtMitNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoTo.Name = "txtMitNoTo"
        Me.txtMitNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtMitNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtMitNoTo.TabIndex = 4
        Me.txtMitNoTo.Text = "123456789"
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(571, 52)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 8
        Me.lblTanRm.Text = "担当略名"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(84, 49)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.Spin.AllowSpin = False
        Me.cboJigyou.Spin.SpinOnKeys = False
        Me.cboJigyou.Spin.SpinOnWheel = False
        Me.cboJigyou.Spin.Wrap = False
        Me.cboJigyou.TabIndex = 5
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(84, 71)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 8
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(215, 74)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 8
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(350, 52)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 9
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(84, 93)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.orgInvalidCdClear = True
        Me.txtNounyuCd.orgLabelNm1 = Nothing
        Me.txtNounyuCd.orgLabelNm2 = Nothing
        Me.txtNounyuCd.orgLabelRm = Me.lblNounyuRm
        Me.txtNounyuCd.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd.orgNeedValidCheck = True
        Me.txtNounyuCd.orgNeedZaikoYou = False
        Me.txtNounyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtNounyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd.Size = New System.Drawing.Size(126, 19)
        Me.txtNounyuCd.TabIndex = 9
        Me.txtNounyuCd.Text = "12345678901234"
        '
        'lblNounyuRm
        '
        Me.lblNounyuRm.AutoSize = True
        Me.lblNounyuRm.Location = New System.Drawing.Point(215, 96)
        Me.lblNounyuRm.Name = "lblNounyuRm"
        Me.lblNounyuRm.Size = New System.Drawing.Size(147, 13)
        Me.lblNounyuRm.TabIndex = 8
        Me.lblNounyuRm.Text = "納入先略名ＫＫＫＫＱ"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(291, 49)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = True
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 6
        Me.txtBukaCd.Text = "1234"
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
        Me.txtTanCd.Location = New System.Drawing.Point(510, 49)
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
        Me.txtTanCd.TabIndex = 7
        Me.txtTanCd.Text = "1234"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(803, 321)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "抜粋条件(明細情報)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.txtGaiKinTo)
        Me.pnlTab2.Controls.Add(Me.txtGaiTankaTo)
        Me.pnlTab2.Controls.Add(Me.lblGaiKin_Kin)
        Me.pnlTab2.Controls.Add(Me.lblGaiTanka_Kara)
        Me.pnlTab2.Controls.Add(Me.txtGaiTankaFr)
        Me.pnlTab2.Controls.Add(Me.txtGaiKinFr)
        Me.pnlTab2.Controls.Add(Me.lblGaiTanka_Title)
        Me.pnlTab2.Controls.Add(Me.lblGaiKin_Title)
        Me.pnlTab2.Controls.Add(Me.txtJurTo)
        Me.pnlTab2.Controls.Add(Me.txtJurFr)
        Me.pnlTab2.Controls.Add(Me.Label4)
        Me.pnlTab2.Controls.Add(Me.Label3)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurTo)
        Me.pnlTab2.Controls.Add(Me.txtIriSurTo)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurFr)
        Me.pnlTab2.Controls.Add(Me.txtIriSurFr)
        Me.pnlTab2.Controls.Add(Me.Label22)
        Me.pnlTab2.Controls.Add(Me.Label19)
        Me.pnlTab2.Controls.Add(Me.lblCaseSurTitle)
        Me.pnlTab2.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab2.Controls.Add(Me.Label23)
        Me.pnlTab2.Controls.Add(Me.txtKinTo)
        Me.pnlTab2.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab2.Controls.Add(Me.txtTankaTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab2.Controls.Add(Me.txtSurTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab2.Controls.Add(Me.txtSirskCd)
        Me.pnlTab2.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab2.Controls.Add(Me.pnlMark)
        Me.pnlTab2.Controls.Add(Me.txtHinmei)
        Me.pnlTab2.Controls.Add(Me.Label55)
        Me.pnlTab2.Controls.Add(Me.txtKikaku)
        Me.pnlTab2.Controls.Add(Me.Label57)
        Me.pnlTab2.Controls.Add(Me.Label33)
        Me.pnlTab2.Controls.Add(Me.cboKazeiRm)
        Me.pnlTab2.Controls.Add(Me.cboHinSyuRm)
        Me.pnlTab2.Controls.Add(Me.Label79)
        Me.pnlTab2.Controls.Add(Me.txtSurFr)
        Me.pnlTab2.Controls.Add(Me.Label78)
        Me.pnlTab2.Controls.Add(Me.txtTankaFr)
        Me.pnlTab2.Controls.Add(Me.txtKinFr)
        Me.pnlTab2.Controls.Add(Me.Label73)
        Me.pnlTab2.Controls.Add(Me.txtBikou)
        Me.pnlTab2.Controls.Add(Me.Label56)
        Me.pnlTab2.Controls.Add(Me.Label24)
        Me.pnlTab2.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab2.Controls.Add(Me.Label25)
        Me.pnlTab2.Controls.Add(Me.lblSirskRm)
        Me.pnlTab2.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab2.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab2.Controls.Add(Me.Label28)
        Me.pnlTab2.Controls.Add(Me.Label36)
        Me.pnlTab2.Controls.Add(Me.Label29)
        Me.pnlTab2.Controls.Add(Me.lblSirskTitle)
        Me.pnlTab2.Controls.Add(Me.Label34)
        Me.pnlTab2.Controls.Add(Me.Label82)
        Me.pnlTab2.Controls.Add(Me.Label27)
        Me.pnlTab2.Controls.Add(Me.Label37)
        Me.pnlTab2.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab2.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(797, 315)
        Me.pnlTab2.TabIndex = 0
        '
        'txtGaiKinTo
        '
        Me.txtGaiKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinTo.DropDown.AllowDrop = False
        Me.txtGaiKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGaiKinTo.HighlightText = True
        Me.txtGaiKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinTo.Location = New System.Drawing.Point(636, 168)
        Me.txtGaiKinTo.Name = "txtGaiKinTo"
        Me.txtGaiKinTo.orgDisableArrowKeys = False
        Me.txtGaiKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtGaiKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinTo.Spin.AllowSpin = False
        Me.txtGaiKinTo.Spin.SpinOnKeys = False
        Me.txtGaiKinTo.Spin.SpinOnWheel = False
        Me.txtGaiKinTo.Spin.Wrap = False
        Me.txtGaiKinTo.TabIndex = 23
        '
        'txtGaiTankaTo
        '
        Me.txtGaiTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaTo.DropDown.AllowDrop = False
        Me.txtGaiTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGaiTankaTo.HighlightText = True
        Me.txtGaiTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaTo.Location = New System.Drawing.Point(211, 168)
        Me.txtGaiTankaTo.Name = "txtGaiTankaTo"
        Me.txtGaiTankaTo.orgDisableArrowKeys = False
        Me.txtGaiTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtGaiTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaTo.Spin.AllowSpin = False
        Me.txtGaiTankaTo.Spin.SpinOnKeys = False
        Me.txtGaiTankaTo.Spin.SpinOnWheel = False
        Me.txtGaiTankaTo.Spin.Wrap = False
        Me.txtGaiTankaTo.TabIndex = 21
        '
        'lblGaiKin_Kin
        '
        Me.lblGaiKin_Kin.AutoSize = True
        Me.lblGaiKin_Kin.Location = New System.Drawing.Point(614, 171)
        Me.lblGaiKin_Kin.Name = "lblGaiKin_Kin"
        Me.lblGaiKin_Kin.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiKin_Kin.TabIndex = 105
        Me.lblGaiKin_Kin.Text = "～"
        '
        'lblGaiTanka_Kara
        '
        Me.lblGaiTanka_Kara.AutoSize = True
        Me.lblGaiTanka_Kara.Location = New System.Drawing.Point(188, 171)
        Me.lblGaiTanka_Kara.Name = "lblGaiTanka_Kara"
        Me.lblGaiTanka_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiTanka_Kara.TabIndex = 106
        Me.lblGaiTanka_Kara.Text = "～"
        '
        'txtGaiTankaFr
        '
        Me.txtGaiTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaFr.DropDown.AllowDrop = False
        Me.txtGaiTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGaiTankaFr.HighlightText = True
        Me.txtGaiTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaFr.Location = New System.Drawing.Point(83, 168)
        Me.txtGaiTankaFr.Name = "txtGaiTankaFr"
        Me.txtGaiTankaFr.orgDisableArrowKeys = False
        Me.txtGaiTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtGaiTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaFr.Spin.AllowSpin = False
        Me.txtGaiTankaFr.Spin.SpinOnKeys = False
        Me.txtGaiTankaFr.Spin.SpinOnWheel = False
        Me.txtGaiTankaFr.Spin.Wrap = False
        Me.txtGaiTankaFr.TabIndex = 20
        '
        'txtGaiKinFr
        '
        Me.txtGaiKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinFr.DropDown.AllowDrop = False
        Me.txtGaiKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGaiKinFr.HighlightText = True
        Me.txtGaiKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinFr.Location = New System.Drawing.Point(510, 168)
        Me.txtGaiKinFr.Name = "txtGaiKinFr"
        Me.txtGaiKinFr.orgDisableArrowKeys = False
        Me.txtGaiKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtGaiKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinFr.Spin.AllowSpin = False
        Me.txtGaiKinFr.Spin.SpinOnKeys = False
        Me.txtGaiKinFr.Spin.SpinOnWheel = False
        Me.txtGaiKinFr.Spin.Wrap = False
        Me.txtGaiKinFr.TabIndex = 22
        '
        'lblGaiTanka_Title
        '
        Me.lblGaiTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTanka_Title.Location = New System.Drawing.Point(7, 168)
        Me.lblGaiTanka_Title.Name = "lblGaiTanka_Title"
        Me.lblGaiTanka_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiTanka_Title.TabIndex = 103
        Me.lblGaiTanka_Title.Text = "外貨単価"
        Me.lblGaiTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiKin_Title
        '
        Me.lblGaiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiKin_Title.Location = New System.Drawing.Point(432, 168)
        Me.lblGaiKin_Title.Name = "lblGaiKin_Title"
        Me.lblGaiKin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiKin_Title.TabIndex = 104
        Me.lblGaiKin_Title.Text = "外貨金額"
        Me.lblGaiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJurTo
        '
        Me.txtJurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTo.DropDown.AllowDrop = False
        Me.txtJurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJurTo.HighlightText = True
        Me.txtJurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurTo.Location = New System.Drawing.Point(211, 102)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.orgDisableArrowKeys = False
        Me.txtJurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtJurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJurTo.Spin.AllowSpin = False
        Me.txtJurTo.Spin.SpinOnKeys = False
        Me.txtJurTo.Spin.SpinOnWheel = False
        Me.txtJurTo.Spin.Wrap = False
        Me.txtJurTo.TabIndex = 11
        '
        'txtJurFr
        '
        Me.txtJurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurFr.DropDown.AllowDrop = False
        Me.txtJurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJurFr.HighlightText = True
        Me.txtJurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurFr.Location = New System.Drawing.Point(84, 102)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.orgDisableArrowKeys = False
        Me.txtJurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtJurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJurFr.Spin.AllowSpin = False
        Me.txtJurFr.Spin.SpinOnKeys = False
        Me.txtJurFr.Spin.SpinOnWheel = False
        Me.txtJurFr.Spin.Wrap = False
        Me.txtJurFr.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(189, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 88
        Me.Label4.Text = "～"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "重量"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCaseSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurTo.DropDown.AllowDrop = False
        Me.txtCaseSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCaseSurTo.HighlightText = True
        Me.txtCaseSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurTo.Location = New System.Drawing.Point(636, 80)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.orgDisableArrowKeys = False
        Me.txtCaseSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtCaseSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurTo.Spin.AllowSpin = False
        Me.txtCaseSurTo.Spin.SpinOnKeys = False
        Me.txtCaseSurTo.Spin.SpinOnWheel = False
        Me.txtCaseSurTo.Spin.Wrap = False
        Me.txtCaseSurTo.TabIndex = 9
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtIriSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurTo.DropDown.AllowDrop = False
        Me.txtIriSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtIriSurTo.HighlightText = True
        Me.txtIriSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurTo.Location = New System.Drawing.Point(211, 80)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.orgDisableArrowKeys = False
        Me.txtIriSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtIriSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurTo.Spin.AllowSpin = False
        Me.txtIriSurTo.Spin.SpinOnKeys = False
        Me.txtIriSurTo.Spin.SpinOnWheel = False
        Me.txtIriSurTo.Spin.Wrap = False
        Me.txtIriSurTo.TabIndex = 7
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCaseSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurFr.DropDown.AllowDrop = False
        Me.txtCaseSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCaseSurFr.HighlightText = True
        Me.txtCaseSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurFr.Location = New System.Drawing.Point(510, 80)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.orgDisableArrowKeys = False
        Me.txtCaseSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtCaseSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurFr.Spin.AllowSpin = False
        Me.txtCaseSurFr.Spin.SpinOnKeys = False
        Me.txtCaseSurFr.Spin.SpinOnWheel = False
        Me.txtCaseSurFr.Spin.Wrap = False
        Me.txtCaseSurFr.TabIndex = 8
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtIriSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurFr.DropDown.AllowDrop = False
        Me.txtIriSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtIriSurFr.HighlightText = True
        Me.txtIriSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurFr.Location = New System.Drawing.Point(84, 80)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.orgDisableArrowKeys = False
        Me.txtIriSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtIriSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurFr.Spin.AllowSpin = False
        Me.txtIriSurFr.Spin.SpinOnKeys = False
        Me.txtIriSurFr.Spin.SpinOnWheel = False
        Me.txtIriSurFr.Spin.Wrap = False
        Me.txtIriSurFr.TabIndex = 6
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(614, 83)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 84
        Me.Label22.Text = "～"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(189, 83)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 83
        Me.Label19.Text = "～"
        '
        'lblCaseSurTitle
        '
        Me.lblCaseSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblCaseSurTitle.Location = New System.Drawing.Point(432, 80)
        Me.lblCaseSurTitle.Name = "lblCaseSurTitle"
        Me.lblCaseSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblCaseSurTitle.TabIndex = 81
        Me.lblCaseSurTitle.Text = "ケース数"
        Me.lblCaseSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(7, 80)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 82
        Me.lblIriSurTitle.Text = "入数"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(7, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.DropDown.AllowDrop = False
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(636, 146)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.Spin.AllowSpin = False
        Me.txtKinTo.Spin.SpinOnKeys = False
        Me.txtKinTo.Spin.SpinOnWheel = False
        Me.txtKinTo.Spin.Wrap = False
        Me.txtKinTo.TabIndex = 19
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 14)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.Spin.AllowSpin = False
        Me.cboDenkuRm.Spin.SpinOnKeys = False
        Me.cboDenkuRm.Spin.SpinOnWheel = False
        Me.cboDenkuRm.Spin.Wrap = False
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.DropDown.AllowDrop = False
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 146)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.Spin.AllowSpin = False
        Me.txtTankaTo.Spin.SpinOnKeys = False
        Me.txtTankaTo.Spin.SpinOnWheel = False
        Me.txtTankaTo.Spin.Wrap = False
        Me.txtTankaTo.TabIndex = 17
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(84, 36)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 2
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(216, 39)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 10
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.DropDown.AllowDrop = False
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 124)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.Spin.AllowSpin = False
        Me.txtSurTo.Spin.SpinOnKeys = False
        Me.txtSurTo.Spin.SpinOnWheel = False
        Me.txtSurTo.Spin.Wrap = False
        Me.txtSurTo.TabIndex = 15
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(432, 36)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 3
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(571, 39)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRmTo.TabIndex = 10
        Me.lblHinRmTo.Text = "商品略名"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(510, 189)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 24
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(642, 192)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 10
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(510, 14)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(571, 17)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(49, 13)
        Me.lblSoukoNm.TabIndex = 12
        Me.lblSoukoNm.Text = "倉庫名"
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radMarkAll)
        Me.pnlMark.Controls.Add(Me.radMarkNasi)
        Me.pnlMark.Controls.Add(Me.radMarkAri)
        Me.pnlMark.Location = New System.Drawing.Point(510, 211)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 26
        '
        'radMarkAll
        '
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 24
        Me.radMarkAll.TabStop = True
        Me.radMarkAll.Text = "全て"
        Me.radMarkAll.UseVisualStyleBackColor = True
        '
        'radMarkNasi
        '
        Me.radMarkNasi.AutoSize = True
        Me.radMarkNasi.Location = New System.Drawing.Point(154, 1)
        Me.radMarkNasi.Name = "radMarkNasi"
        Me.radMarkNasi.Size = New System.Drawing.Size(53, 17)
        Me.radMarkNasi.TabIndex = 26
        Me.radMarkNasi.TabStop = True
        Me.radMarkNasi.Text = "なし"
        Me.radMarkNasi.UseVisualStyleBackColor = True
        '
        'radMarkAri
        '
        Me.radMarkAri.AutoSize = True
        Me.radMarkAri.Location = New System.Drawing.Point(85, 1)
        Me.radMarkAri.Name = "radMarkAri"
        Me.radMarkAri.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAri.TabIndex = 25
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '
        'txtHinmei
        '
        Me.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(84, 58)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(126, 19)
        Me.txtHinmei.TabIndex = 4
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(216, 214)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "を含む"
        '
        'txtKikaku
        '
        Me.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku.Location = New System.Drawing.Point(510, 58)
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(126, 19)
        Me.txtKikaku.TabIndex = 5
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(642, 61)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "を含む"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(614, 149)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "～"
        '
        'cboKazeiRm
        '
        Me.cboKazeiRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKazeiRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazeiRm.DropDown.AllowResize = False
        Me.cboKazeiRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.cboKazeiRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiRm.ListHeaderPane.Visible = False
        Me.cboKazeiRm.Location = New System.Drawing.Point(706, 102)
        Me.cboKazeiRm.Name = "cboKazeiRm"
        Me.cboKazeiRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiRm.Size = New System.Drawing.Size(71, 19)
        Me.cboKazeiRm.Spin.AllowSpin = False
        Me.cboKazeiRm.Spin.SpinOnKeys = False
        Me.cboKazeiRm.Spin.SpinOnWheel = False
        Me.cboKazeiRm.Spin.Wrap = False
        Me.cboKazeiRm.TabIndex = 13
        '
        'cboHinSyuRm
        '
        Me.cboHinSyuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuRm.DropDown.AllowResize = False
        Me.cboHinSyuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboHinSyuRm.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHinSyuRm.ListHeaderPane.Visible = False
        Me.cboHinSyuRm.Location = New System.Drawing.Point(510, 102)
        Me.cboHinSyuRm.Name = "cboHinSyuRm"
        Me.cboHinSyuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm.Size = New System.Drawing.Size(71, 19)
        Me.cboHinSyuRm.Spin.AllowSpin = False
        Me.cboHinSyuRm.Spin.SpinOnKeys = False
        Me.cboHinSyuRm.Spin.SpinOnWheel = False
        Me.cboHinSyuRm.Spin.Wrap = False
        Me.cboHinSyuRm.TabIndex = 12
        Me.cboHinSyuRm.Visible = False
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(189, 149)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "～"
        '
        'txtSurFr
        '
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.DropDown.AllowDrop = False
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(84, 124)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayValue
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.Spin.AllowSpin = False
        Me.txtSurFr.Spin.SpinOnKeys = False
        Me.txtSurFr.Spin.SpinOnWheel = False
        Me.txtSurFr.Spin.Wrap = False
        Me.txtSurFr.TabIndex = 14
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(189, 127)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 13)
        Me.Label78.TabIndex = 14
        Me.Label78.Text = "～"
        '
        'txtTankaFr
        '
        Me.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaFr.DropDown.AllowDrop = False
        Me.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTankaFr.HighlightText = True
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaFr.Location = New System.Drawing.Point(84, 146)
    End Sub

End Class
