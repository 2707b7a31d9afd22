Partial Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmd.TabIndex = 12
        Me.txtSimeYmd.Value = New Date(2010, 7, 8, 18, 9, 13, 0)
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(572, 34)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 8
        Me.lblTanRm.Text = "担当略名"
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(86, 32)
        Me.BusinessCombo.Name = "cboJigyou"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(126, 19)
        Me.BusinessCombo.TabIndex = 4
        '
        'txtTikuNm
        '
        Me.txtTikuNm.AutoSize = True
        Me.txtTikuNm.Location = New System.Drawing.Point(145, 167)
        Me.txtTikuNm.Name = "txtTikuNm"
        Me.txtTikuNm.Size = New System.Drawing.Size(49, 13)
        Me.txtTikuNm.TabIndex = 8
        Me.txtTikuNm.Text = "地区名"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(86, 54)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        Me.txtSirskCd.TabIndex = 7
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(218, 57)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 8
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(349, 36)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtChokusoCd
        '
        Me.txtChokusoCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtChokusoCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtChokusoCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtChokusoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChokusoCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtChokusoCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtChokusoCd.Format = "Aa9#"
        Me.txtChokusoCd.HighlightText = True
        Me.txtChokusoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChokusoCd.Location = New System.Drawing.Point(86, 76)
        Me.txtChokusoCd.MaxLength = 14
        Me.txtChokusoCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtChokusoCd.Name = "txtChokusoCd"
        Me.txtChokusoCd.orgInvalidCdClear = True
        Me.txtChokusoCd.orgLabelNm1 = Nothing
        Me.txtChokusoCd.orgLabelNm2 = Nothing
        Me.txtChokusoCd.orgLabelRm = Me.lblChokusoRm
        Me.txtChokusoCd.orgNeedKeyDownSansyo = True
        Me.txtChokusoCd.orgNeedValidCheck = True
        Me.txtChokusoCd.orgNeedZaikoYou = False
        Me.txtChokusoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtChokusoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso
        Me.txtChokusoCd.Size = New System.Drawing.Size(126, 19)
        Me.txtChokusoCd.TabIndex = 11
        Me.txtChokusoCd.Text = "12345678901234"
        '
        'lblChokusoRm
        '
        Me.lblChokusoRm.AutoSize = True
        Me.lblChokusoRm.Location = New System.Drawing.Point(218, 79)
        Me.lblChokusoRm.Name = "lblChokusoRm"
        Me.lblChokusoRm.Size = New System.Drawing.Size(147, 13)
        Me.lblChokusoRm.TabIndex = 8
        Me.lblChokusoRm.Text = "直送先略名ＫＫＫＫＱ"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtBukaCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtBukaCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtBukaCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(292, 32)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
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
        Me.txtBukaCd.TabIndex = 5
        Me.txtBukaCd.Text = "1234"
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
        Me.txtTikuCd.Location = New System.Drawing.Point(86, 164)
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
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 20
        Me.txtTikuCd.Text = "1234"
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
        Me.txtTanCd.Location = New System.Drawing.Point(510, 32)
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
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "1234"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.pnlTab4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(803, 273)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "抜粋条件(明細情報)"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pnlTab4
        '
        Me.pnlTab4.Controls.Add(Me.txtGaiKinTo)
        Me.pnlTab4.Controls.Add(Me.txtGaiTankaTo)
        Me.pnlTab4.Controls.Add(Me.ForeignAmountUnitLabel)
        Me.pnlTab4.Controls.Add(Me.lblGaiTanka_Kara)
        Me.pnlTab4.Controls.Add(Me.txtGaiTankaFr)
        Me.pnlTab4.Controls.Add(Me.txtGaiKinFr)
        Me.pnlTab4.Controls.Add(Me.lblGaiTanka_Title)
        Me.pnlTab4.Controls.Add(Me.lblGaiKin_Title)
        Me.pnlTab4.Controls.Add(Me.Label35)
        Me.pnlTab4.Controls.Add(Me.txtSellByYmdTo)
        Me.pnlTab4.Controls.Add(Me.txtSellbyYmdFr)
        Me.pnlTab4.Controls.Add(Me.Label32)
        Me.pnlTab4.Controls.Add(Me.txtCaseSurTo)
        Me.pnlTab4.Controls.Add(Me.txtIriSurTo)
        Me.pnlTab4.Controls.Add(Me.txtCaseSurFr)
        Me.pnlTab4.Controls.Add(Me.txtIriSurFr)
        Me.pnlTab4.Controls.Add(Me.Label26)
        Me.pnlTab4.Controls.Add(Me.Label27)
        Me.pnlTab4.Controls.Add(Me.Label30)
        Me.pnlTab4.Controls.Add(Me.Label31)
        Me.pnlTab4.Controls.Add(Me.txtLotRenbanTo)
        Me.pnlTab4.Controls.Add(Me.txtLotRenbanFr)
        Me.pnlTab4.Controls.Add(Me.txtLotNoFr)
        Me.pnlTab4.Controls.Add(Me.txtLotNoTo)
        Me.pnlTab4.Controls.Add(Me.Label22)
        Me.pnlTab4.Controls.Add(Me.Label5)
        Me.pnlTab4.Controls.Add(Me.lblCaseSurTitle)
        Me.pnlTab4.Controls.Add(Me.Label20)
        Me.pnlTab4.Controls.Add(Me.txtJurTo)
        Me.pnlTab4.Controls.Add(Me.txtJurFr)
        Me.pnlTab4.Controls.Add(Me.Label19)
        Me.pnlTab4.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab4.Controls.Add(Me.lblJyuNoKara)
        Me.pnlTab4.Controls.Add(Me.lblHtuNoKara)
        Me.pnlTab4.Controls.Add(Me.lblJyuNoTitle)
        Me.pnlTab4.Controls.Add(Me.OrderNoFromText)
        Me.pnlTab4.Controls.Add(Me.lblHtuNoTitle)
        Me.pnlTab4.Controls.Add(Me.OrderNoToText)
        Me.pnlTab4.Controls.Add(Me.txtHtuNoFr)
        Me.pnlTab4.Controls.Add(Me.txtHtuNoTo)
        Me.pnlTab4.Controls.Add(Me.Label23)
        Me.pnlTab4.Controls.Add(Me.txtKinTo)
        Me.pnlTab4.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab4.Controls.Add(Me.txtTankaTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab4.Controls.Add(Me.txtSurTo)
        Me.pnlTab4.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab4.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab4.Controls.Add(Me.pnlMark)
        Me.pnlTab4.Controls.Add(Me.Label55)
        Me.pnlTab4.Controls.Add(Me.SpecText)
        Me.pnlTab4.Controls.Add(Me.Label57)
        Me.pnlTab4.Controls.Add(Me.Label33)
        Me.pnlTab4.Controls.Add(Me.TaxTypeCombo)
        Me.pnlTab4.Controls.Add(Me.ItemTypeCombo)
        Me.pnlTab4.Controls.Add(Me.Label79)
        Me.pnlTab4.Controls.Add(Me.txtSurFr)
        Me.pnlTab4.Controls.Add(Me.Label78)
        Me.pnlTab4.Controls.Add(Me.txtTankaFr)
        Me.pnlTab4.Controls.Add(Me.txtKinFr)
        Me.pnlTab4.Controls.Add(Me.Label73)
        Me.pnlTab4.Controls.Add(Me.txtBikou)
        Me.pnlTab4.Controls.Add(Me.Label56)
        Me.pnlTab4.Controls.Add(Me.Label24)
        Me.pnlTab4.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab4.Controls.Add(Me.Label25)
        Me.pnlTab4.Controls.Add(Me.lblHinRmTo)
        Me.pnlTab4.Controls.Add(Me.lblHinRmFr)
        Me.pnlTab4.Controls.Add(Me.Label28)
        Me.pnlTab4.Controls.Add(Me.Label36)
        Me.pnlTab4.Controls.Add(Me.Label29)
        Me.pnlTab4.Controls.Add(Me.Label34)
        Me.pnlTab4.Controls.Add(Me.Label82)
        Me.pnlTab4.Controls.Add(Me.Label48)
        Me.pnlTab4.Controls.Add(Me.Label37)
        Me.pnlTab4.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab4.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab4.Controls.Add(Me.txtHinmei)
        Me.pnlTab4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab4.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab4.Name = "pnlTab4"
        Me.pnlTab4.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab4.TabIndex = 32
        '
        'txtGaiKinTo
        '
        Me.txtGaiKinTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGaiKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinTo.DropDown.AllowDrop = False
        Me.txtGaiKinTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGaiKinTo.HighlightText = True
        Me.txtGaiKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinTo.Location = New System.Drawing.Point(638, 207)
        Me.txtGaiKinTo.Name = "txtGaiKinTo"
        Me.txtGaiKinTo.orgDisableArrowKeys = False
        Me.txtGaiKinTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtGaiKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinTo.Spin.AllowSpin = False
        Me.txtGaiKinTo.Spin.SpinOnKeys = False
        Me.txtGaiKinTo.Spin.SpinOnWheel = False
        Me.txtGaiKinTo.Spin.Wrap = False
        Me.txtGaiKinTo.TabIndex = 33
        '
        'txtGaiTankaTo
        '
        Me.txtGaiTankaTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGaiTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaTo.DropDown.AllowDrop = False
        Me.txtGaiTankaTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGaiTankaTo.HighlightText = True
        Me.txtGaiTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaTo.Location = New System.Drawing.Point(213, 207)
        Me.txtGaiTankaTo.Name = "txtGaiTankaTo"
        Me.txtGaiTankaTo.orgDisableArrowKeys = False
        Me.txtGaiTankaTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtGaiTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaTo.Spin.AllowSpin = False
        Me.txtGaiTankaTo.Spin.SpinOnKeys = False
        Me.txtGaiTankaTo.Spin.SpinOnWheel = False
        Me.txtGaiTankaTo.Spin.Wrap = False
        Me.txtGaiTankaTo.TabIndex = 31
        '
        'ForeignAmountUnitLabel
        '
        Me.ForeignAmountUnitLabel.AutoSize = True
        Me.ForeignAmountUnitLabel.Location = New System.Drawing.Point(616, 210)
        Me.ForeignAmountUnitLabel.Name = "lblGaiKin_Kin"
        Me.ForeignAmountUnitLabel.Size = New System.Drawing.Size(21, 13)
        Me.ForeignAmountUnitLabel.TabIndex = 121
        Me.ForeignAmountUnitLabel.Text = "～"
        '
        'lblGaiTanka_Kara
        '
        Me.lblGaiTanka_Kara.AutoSize = True
        Me.lblGaiTanka_Kara.Location = New System.Drawing.Point(190, 210)
        Me.lblGaiTanka_Kara.Name = "lblGaiTanka_Kara"
        Me.lblGaiTanka_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiTanka_Kara.TabIndex = 122
        Me.lblGaiTanka_Kara.Text = "～"
        '
        'txtGaiTankaFr
        '
        Me.txtGaiTankaFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGaiTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaFr.DropDown.AllowDrop = False
        Me.txtGaiTankaFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGaiTankaFr.HighlightText = True
        Me.txtGaiTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaFr.Location = New System.Drawing.Point(85, 207)
        Me.txtGaiTankaFr.Name = "txtGaiTankaFr"
        Me.txtGaiTankaFr.orgDisableArrowKeys = False
        Me.txtGaiTankaFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtGaiTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaFr.Spin.AllowSpin = False
        Me.txtGaiTankaFr.Spin.SpinOnKeys = False
        Me.txtGaiTankaFr.Spin.SpinOnWheel = False
        Me.txtGaiTankaFr.Spin.Wrap = False
        Me.txtGaiTankaFr.TabIndex = 30
        '
        'txtGaiKinFr
        '
        Me.txtGaiKinFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGaiKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinFr.DropDown.AllowDrop = False
        Me.txtGaiKinFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGaiKinFr.HighlightText = True
        Me.txtGaiKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinFr.Location = New System.Drawing.Point(512, 207)
        Me.txtGaiKinFr.Name = "txtGaiKinFr"
        Me.txtGaiKinFr.orgDisableArrowKeys = False
        Me.txtGaiKinFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtGaiKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinFr.Spin.AllowSpin = False
        Me.txtGaiKinFr.Spin.SpinOnKeys = False
        Me.txtGaiKinFr.Spin.SpinOnWheel = False
        Me.txtGaiKinFr.Spin.Wrap = False
        Me.txtGaiKinFr.TabIndex = 32
        '
        'lblGaiTanka_Title
        '
        Me.lblGaiTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTanka_Title.Location = New System.Drawing.Point(9, 207)
        Me.lblGaiTanka_Title.Name = "lblGaiTanka_Title"
        Me.lblGaiTanka_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiTanka_Title.TabIndex = 119
        Me.lblGaiTanka_Title.Text = "外貨単価"
        Me.lblGaiTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiKin_Title
        '
        Me.lblGaiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiKin_Title.Location = New System.Drawing.Point(434, 207)
        Me.lblGaiKin_Title.Name = "lblGaiKin_Title"
        Me.lblGaiKin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiKin_Title.TabIndex = 120
        Me.lblGaiKin_Title.Text = "外貨金額"
        Me.lblGaiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(615, 100)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(21, 13)
        Me.Label35.TabIndex = 51
        Me.Label35.Text = "～"
        '
        'txtSellByYmdTo
        '
        Me.txtSellByYmdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSellByYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellByYmdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSellByYmdTo.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSellByYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellByYmdTo.Location = New System.Drawing.Point(639, 97)
        Me.txtSellByYmdTo.Name = "txtSellByYmdTo"
        Me.txtSellByYmdTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSellByYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSellByYmdTo.orgMinValue = "0001/01/01"
        Me.txtSellByYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellByYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSellByYmdTo.Spin.AllowSpin = False
        Me.txtSellByYmdTo.TabIndex = 13
        Me.txtSellByYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtSellbyYmdFr
        '
        Me.txtSellbyYmdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSellbyYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSellbyYmdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSellbyYmdFr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSellbyYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSellbyYmdFr.Location = New System.Drawing.Point(510, 97)
        Me.txtSellbyYmdFr.Name = "txtSellbyYmdFr"
        Me.txtSellbyYmdFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSellbyYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdFr.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSellbyYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSellbyYmdFr.Spin.AllowSpin = False
        Me.txtSellbyYmdFr.TabIndex = 12
        Me.txtSellbyYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(434, 97)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 19)
        Me.Label32.TabIndex = 50
        Me.Label32.Text = "賞味期限"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtCaseSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtCaseSurTo.HighlightText = True
        Me.txtCaseSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurTo.Location = New System.Drawing.Point(638, 119)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.orgDisableArrowKeys = False
        Me.txtCaseSurTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtCaseSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurTo.TabIndex = 17
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtIriSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtIriSurTo.HighlightText = True
        Me.txtIriSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurTo.Location = New System.Drawing.Point(213, 119)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.orgDisableArrowKeys = False
        Me.txtIriSurTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtIriSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurTo.TabIndex = 15
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtCaseSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtCaseSurFr.HighlightText = True
        Me.txtCaseSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurFr.Location = New System.Drawing.Point(510, 119)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.orgDisableArrowKeys = False
        Me.txtCaseSurFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtCaseSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurFr.TabIndex = 16
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtIriSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtIriSurFr.HighlightText = True
        Me.txtIriSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurFr.Location = New System.Drawing.Point(86, 119)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.orgDisableArrowKeys = False
        Me.txtIriSurFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtIriSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurFr.TabIndex = 14
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(615, 122)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "～"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(191, 122)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(21, 13)
        Me.Label27.TabIndex = 48
        Me.Label27.Text = "～"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(9, 185)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.TabIndex = 46
        Me.Label30.Text = "LotNo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(9, 97)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(77, 19)
        Me.Label31.TabIndex = 47
        Me.Label31.Text = "重量"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLotRenbanTo
        '
        Me.txtLotRenbanTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLotRenbanTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtLotRenbanTo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtLotRenbanTo.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtLotRenbanTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLotRenbanTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanTo.Format = "9"
        Me.txtLotRenbanTo.HighlightText = True
        Me.txtLotRenbanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanTo.Location = New System.Drawing.Point(637, 185)
        Me.txtLotRenbanTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtLotRenbanTo.Name = "txtLotRenbanTo"
        Me.txtLotRenbanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanTo.TabIndex = 29
        Me.txtLotRenbanTo.Text = "123456789"
        '
        'txtLotRenbanFr
        '
        Me.txtLotRenbanFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLotRenbanFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtLotRenbanFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtLotRenbanFr.BackColor = System.Drawing.Color.White
        Me.txtLotRenbanFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotRenbanFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtLotRenbanFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLotRenbanFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotRenbanFr.Format = "9"
        Me.txtLotRenbanFr.HighlightText = True
        Me.txtLotRenbanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotRenbanFr.Location = New System.Drawing.Point(510, 185)
        Me.txtLotRenbanFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtLotRenbanFr.Name = "txtLotRenbanFr"
        Me.txtLotRenbanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotRenbanFr.TabIndex = 28
        Me.txtLotRenbanFr.Text = "123456789"
        '
        'txtLotNoFr
        '
        Me.txtLotNoFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLotNoFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtLotNoFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtLotNoFr.BackColor = System.Drawing.Color.White
        Me.txtLotNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtLotNoFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLotNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoFr.Format = "H"
        Me.txtLotNoFr.HighlightText = True
        Me.txtLotNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoFr.Location = New System.Drawing.Point(85, 185)
        Me.txtLotNoFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtLotNoFr.Name = "txtLotNoFr"
        Me.txtLotNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoFr.TabIndex = 26
        Me.txtLotNoFr.Text = "123456789"
        '
        'txtLotNoTo
        '
        Me.txtLotNoTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLotNoTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtLotNoTo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtLotNoTo.BackColor = System.Drawing.Color.White
        Me.txtLotNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtLotNoTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtLotNoTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLotNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtLotNoTo.Format = "H"
        Me.txtLotNoTo.HighlightText = True
        Me.txtLotNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLotNoTo.Location = New System.Drawing.Point(214, 185)
        Me.txtLotNoTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtLotNoTo.Name = "txtLotNoTo"
        Me.txtLotNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLotNoTo.TabIndex = 27
        Me.txtLotNoTo.Text = "123456789"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(190, 188)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 41
        Me.Label22.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(615, 188)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "～"
        '
        'lblCaseSurTitle
        '
        Me.lblCaseSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblCaseSurTitle.Location = New System.Drawing.Point(434, 119)
        Me.lblCaseSurTitle.Name = "lblCaseSurTitle"
        Me.lblCaseSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblCaseSurTitle.TabIndex = 34
        Me.lblCaseSurTitle.Text = "ケース数"
        Me.lblCaseSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(434, 185)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "Lot連番"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJurTo
        '
        Me.txtJurTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJurTo.HighlightText = True
        Me.txtJurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurTo.Location = New System.Drawing.Point(213, 97)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.orgDisableArrowKeys = False
        Me.txtJurTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtJurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJurTo.TabIndex = 11
        '
        'txtJurFr
        '
        Me.txtJurFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJurFr.HighlightText = True
        Me.txtJurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurFr.Location = New System.Drawing.Point(86, 97)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.orgDisableArrowKeys = False
        Me.txtJurFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtJurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJurFr.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(191, 100)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(21, 13)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "～"
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(9, 119)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 28
        Me.lblIriSurTitle.Text = "入数"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuNoKara
        '
        Me.lblJyuNoKara.AutoSize = True
        Me.lblJyuNoKara.Location = New System.Drawing.Point(616, 35)
        Me.lblJyuNoKara.Name = "lblJyuNoKara"
        Me.lblJyuNoKara.Size = New System.Drawing.Size(21, 13)
        Me.lblJyuNoKara.TabIndex = 26
        Me.lblJyuNoKara.Text = "～"
        '
        'lblHtuNoKara
        '
        Me.lblHtuNoKara.AutoSize = True
        Me.lblHtuNoKara.Location = New System.Drawing.Point(189, 35)
        Me.lblHtuNoKara.Name = "lblHtuNoKara"
        Me.lblHtuNoKara.Size = New System.Drawing.Size(21, 13)
        Me.lblHtuNoKara.TabIndex = 26
        Me.lblHtuNoKara.Text = "～"
        '
        'lblJyuNoTitle
        '
        Me.lblJyuNoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNoTitle.Location = New System.Drawing.Point(434, 31)
        Me.lblJyuNoTitle.Name = "lblJyuNoTitle"
        Me.lblJyuNoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblJyuNoTitle.TabIndex = 23
        Me.lblJyuNoTitle.Text = "受注No"
        Me.lblJyuNoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderNoFromText
        '
        Me.OrderNoFromText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.OrderNoFromText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.OrderNoFromText.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.OrderNoFromText.BackColor = System.Drawing.Color.White
        Me.OrderNoFromText.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.OrderNoFromText.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.OrderNoFromText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.OrderNoFromText.ForeColor = System.Drawing.Color.Black
        Me.OrderNoFromText.Format = "Aa9"
        Me.OrderNoFromText.HighlightText = True
        Me.OrderNoFromText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OrderNoFromText.Location = New System.Drawing.Point(511, 32)
        Me.OrderNoFromText.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.OrderNoFromText.Name = "txtJyuNoFr"
        Me.OrderNoFromText.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton13})
        Me.OrderNoFromText.Size = New System.Drawing.Size(99, 19)
        Me.OrderNoFromText.TabIndex = 4
        Me.OrderNoFromText.Text = "123456789"
        '
        'DropDownButton13
        '
        Me.DropDownButton13.Name = "DropDownButton13"
        '
        'lblHtuNoTitle
        '
        Me.lblHtuNoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHtuNoTitle.Location = New System.Drawing.Point(9, 32)
        Me.lblHtuNoTitle.Name = "lblHtuNoTitle"
        Me.lblHtuNoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblHtuNoTitle.TabIndex = 23
        Me.lblHtuNoTitle.Text = "発注No"
        Me.lblHtuNoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OrderNoToText
        '
        Me.OrderNoToText.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.OrderNoToText.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.OrderNoToText.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.OrderNoToText.BackColor = System.Drawing.Color.White
        Me.OrderNoToText.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.OrderNoToText.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.OrderNoToText.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.OrderNoToText.ForeColor = System.Drawing.Color.Black
        Me.OrderNoToText.Format = "Aa9"
        Me.OrderNoToText.HighlightText = True
        Me.OrderNoToText.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.OrderNoToText.Location = New System.Drawing.Point(638, 32)
        Me.OrderNoToText.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.OrderNoToText.Name = "txtJyuNoTo"
        Me.OrderNoToText.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton14})
        Me.OrderNoToText.Size = New System.Drawing.Size(99, 19)
        Me.OrderNoToText.TabIndex = 5
        Me.OrderNoToText.Text = "123456789"
        '
        'DropDownButton14
        '
        Me.DropDownButton14.Name = "DropDownButton14"
        '
        'txtHtuNoFr
        '
        Me.txtHtuNoFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHtuNoFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHtuNoFr.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHtuNoFr.BackColor = System.Drawing.Color.White
        Me.txtHtuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtHtuNoFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHtuNoFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHtuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtHtuNoFr.Format = "Aa9"
        Me.txtHtuNoFr.HighlightText = True
        Me.txtHtuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNoFr.Location = New System.Drawing.Point(86, 32)
        Me.txtHtuNoFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHtuNoFr.Name = "txtHtuNoFr"
        Me.txtHtuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtHtuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHtuNoFr.TabIndex = 2
        Me.txtHtuNoFr.Text = "123456789"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'txtHtuNoTo
        '
        Me.txtHtuNoTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHtuNoTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHtuNoTo.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHtuNoTo.BackColor = System.Drawing.Color.White
        Me.txtHtuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtHtuNoTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHtuNoTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHtuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtHtuNoTo.Format = "Aa9"
        Me.txtHtuNoTo.HighlightText = True
        Me.txtHtuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNoTo.Location = New System.Drawing.Point(213, 32)
        Me.txtHtuNoTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHtuNoTo.Name = "txtHtuNoTo"
        Me.txtHtuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtHtuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtHtuNoTo.TabIndex = 3
        Me.txtHtuNoTo.Text = "123456789"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(9, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "伝区"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(639, 163)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 25
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(86, 10)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(213, 163)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.TabIndex = 23
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCdFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCdFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(86, 53)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
    End Sub

End Class
