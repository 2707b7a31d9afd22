Partial Class DetailEntryForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'txtTanCd
        '
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        Me.txtTanCd.TabIndex = 4
        Me.txtTanCd.Text = "1234"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(803, 273)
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
        Me.pnlTab2.Controls.Add(Me.Label8)
        Me.pnlTab2.Controls.Add(Me.Label10)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurTo)
        Me.pnlTab2.Controls.Add(Me.txtIriSurTo)
        Me.pnlTab2.Controls.Add(Me.txtCaseSurFr)
        Me.pnlTab2.Controls.Add(Me.txtIriSurFr)
        Me.pnlTab2.Controls.Add(Me.Label22)
        Me.pnlTab2.Controls.Add(Me.Label4)
        Me.pnlTab2.Controls.Add(Me.lblCaseSurTitle)
        Me.pnlTab2.Controls.Add(Me.lblIriSurTitle)
        Me.pnlTab2.Controls.Add(Me.lblJyuTitle)
        Me.pnlTab2.Controls.Add(Me.txtJyuNoTo)
        Me.pnlTab2.Controls.Add(Me.txtJyuNoFr)
        Me.pnlTab2.Controls.Add(Me.Label23)
        Me.pnlTab2.Controls.Add(Me.lblJyuNoKara)
        Me.pnlTab2.Controls.Add(Me.txtKinTo)
        Me.pnlTab2.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab2.Controls.Add(Me.txtTankaTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdFr)
        Me.pnlTab2.Controls.Add(Me.txtSurTo)
        Me.pnlTab2.Controls.Add(Me.txtHinCdTo)
        Me.pnlTab2.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab2.Controls.Add(Me.pnlMark)
        Me.pnlTab2.Controls.Add(Me.txtHinmei)
        Me.pnlTab2.Controls.Add(Me.Label55)
        Me.pnlTab2.Controls.Add(Me.SpecTextBox)
        Me.pnlTab2.Controls.Add(Me.Label57)
        Me.pnlTab2.Controls.Add(Me.Label33)
        Me.pnlTab2.Controls.Add(Me.cboKazeiRm)
        Me.pnlTab2.Controls.Add(Me.ItemTypeComboBox)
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
        Me.pnlTab2.Controls.Add(Me.ItemRemarkToLabel)
        Me.pnlTab2.Controls.Add(Me.ProductFromLabel)
        Me.pnlTab2.Controls.Add(Me.Label28)
        Me.pnlTab2.Controls.Add(Me.Label36)
        Me.pnlTab2.Controls.Add(Me.Label29)
        Me.pnlTab2.Controls.Add(Me.Label34)
        Me.pnlTab2.Controls.Add(Me.Label82)
        Me.pnlTab2.Controls.Add(Me.Label26)
        Me.pnlTab2.Controls.Add(Me.Label37)
        Me.pnlTab2.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab2.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab2.TabIndex = 32
        '
        'txtGaiKinTo
        '
        Me.txtGaiKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinTo.DropDown.AllowDrop = False
        Me.txtGaiKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinTo.HighlightText = True
        Me.txtGaiKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinTo.Location = New System.Drawing.Point(636, 189)
        Me.txtGaiKinTo.Name = "txtGaiKinTo"
        Me.txtGaiKinTo.orgDisableArrowKeys = False
        Me.txtGaiKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtGaiKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinTo.Spin.AllowSpin = False
        Me.txtGaiKinTo.Spin.SpinOnKeys = False
        Me.txtGaiKinTo.Spin.SpinOnWheel = False
        Me.txtGaiKinTo.Spin.Wrap = False
        Me.txtGaiKinTo.TabIndex = 24
        '
        'txtGaiTankaTo
        '
        Me.txtGaiTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaTo.DropDown.AllowDrop = False
        Me.txtGaiTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaTo.HighlightText = True
        Me.txtGaiTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaTo.Location = New System.Drawing.Point(211, 189)
        Me.txtGaiTankaTo.Name = "txtGaiTankaTo"
        Me.txtGaiTankaTo.orgDisableArrowKeys = False
        Me.txtGaiTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtGaiTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaTo.Spin.AllowSpin = False
        Me.txtGaiTankaTo.Spin.SpinOnKeys = False
        Me.txtGaiTankaTo.Spin.SpinOnWheel = False
        Me.txtGaiTankaTo.Spin.Wrap = False
        Me.txtGaiTankaTo.TabIndex = 22
        '
        'lblGaiKin_Kin
        '
        Me.lblGaiKin_Kin.AutoSize = True
        Me.lblGaiKin_Kin.Location = New System.Drawing.Point(614, 192)
        Me.lblGaiKin_Kin.Name = "lblGaiKin_Kin"
        Me.lblGaiKin_Kin.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiKin_Kin.TabIndex = 113
        Me.lblGaiKin_Kin.Text = "～"
        '
        'lblGaiTanka_Kara
        '
        Me.lblGaiTanka_Kara.AutoSize = True
        Me.lblGaiTanka_Kara.Location = New System.Drawing.Point(188, 192)
        Me.lblGaiTanka_Kara.Name = "lblGaiTanka_Kara"
        Me.lblGaiTanka_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblGaiTanka_Kara.TabIndex = 114
        Me.lblGaiTanka_Kara.Text = "～"
        '
        'txtGaiTankaFr
        '
        Me.txtGaiTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiTankaFr.DropDown.AllowDrop = False
        Me.txtGaiTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiTankaFr.HighlightText = True
        Me.txtGaiTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiTankaFr.Location = New System.Drawing.Point(83, 189)
        Me.txtGaiTankaFr.Name = "txtGaiTankaFr"
        Me.txtGaiTankaFr.orgDisableArrowKeys = False
        Me.txtGaiTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtGaiTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiTankaFr.Spin.AllowSpin = False
        Me.txtGaiTankaFr.Spin.SpinOnKeys = False
        Me.txtGaiTankaFr.Spin.SpinOnWheel = False
        Me.txtGaiTankaFr.Spin.Wrap = False
        Me.txtGaiTankaFr.TabIndex = 21
        '
        'txtGaiKinFr
        '
        Me.txtGaiKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGaiKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGaiKinFr.DropDown.AllowDrop = False
        Me.txtGaiKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGaiKinFr.HighlightText = True
        Me.txtGaiKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGaiKinFr.Location = New System.Drawing.Point(510, 189)
        Me.txtGaiKinFr.Name = "txtGaiKinFr"
        Me.txtGaiKinFr.orgDisableArrowKeys = False
        Me.txtGaiKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtGaiKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGaiKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGaiKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtGaiKinFr.Spin.AllowSpin = False
        Me.txtGaiKinFr.Spin.SpinOnKeys = False
        Me.txtGaiKinFr.Spin.SpinOnWheel = False
        Me.txtGaiKinFr.Spin.Wrap = False
        Me.txtGaiKinFr.TabIndex = 23
        '
        'lblGaiTanka_Title
        '
        Me.lblGaiTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiTanka_Title.Location = New System.Drawing.Point(7, 189)
        Me.lblGaiTanka_Title.Name = "lblGaiTanka_Title"
        Me.lblGaiTanka_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiTanka_Title.TabIndex = 111
        Me.lblGaiTanka_Title.Text = "外貨単価"
        Me.lblGaiTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGaiKin_Title
        '
        Me.lblGaiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaiKin_Title.Location = New System.Drawing.Point(432, 189)
        Me.lblGaiKin_Title.Name = "lblGaiKin_Title"
        Me.lblGaiKin_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaiKin_Title.TabIndex = 112
        Me.lblGaiKin_Title.Text = "外貨金額"
        Me.lblGaiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJurTo
        '
        Me.txtJurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurTo.HighlightText = True
        Me.txtJurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurTo.Location = New System.Drawing.Point(211, 145)
        Me.txtJurTo.Name = "txtJurTo"
        Me.txtJurTo.orgDisableArrowKeys = False
        Me.txtJurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtJurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJurTo.TabIndex = 16
        '
        'txtJurFr
        '
        Me.txtJurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurFr.HighlightText = True
        Me.txtJurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurFr.Location = New System.Drawing.Point(84, 145)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.orgDisableArrowKeys = False
        Me.txtJurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtJurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJurFr.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(187, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "～"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(7, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 85
        Me.Label10.Text = "重量"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCaseSurTo
        '
        Me.txtCaseSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCaseSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurTo.HighlightText = True
        Me.txtCaseSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurTo.Location = New System.Drawing.Point(635, 101)
        Me.txtCaseSurTo.Name = "txtCaseSurTo"
        Me.txtCaseSurTo.orgDisableArrowKeys = False
        Me.txtCaseSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtCaseSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurTo.TabIndex = 11
        '
        'txtIriSurTo
        '
        Me.txtIriSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtIriSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurTo.HighlightText = True
        Me.txtIriSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurTo.Location = New System.Drawing.Point(211, 101)
        Me.txtIriSurTo.Name = "txtIriSurTo"
        Me.txtIriSurTo.orgDisableArrowKeys = False
        Me.txtIriSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtIriSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurTo.TabIndex = 9
        '
        'txtCaseSurFr
        '
        Me.txtCaseSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCaseSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCaseSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCaseSurFr.HighlightText = True
        Me.txtCaseSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCaseSurFr.Location = New System.Drawing.Point(508, 101)
        Me.txtCaseSurFr.Name = "txtCaseSurFr"
        Me.txtCaseSurFr.orgDisableArrowKeys = False
        Me.txtCaseSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtCaseSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtCaseSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtCaseSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtCaseSurFr.TabIndex = 10
        '
        'txtIriSurFr
        '
        Me.txtIriSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtIriSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtIriSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtIriSurFr.HighlightText = True
        Me.txtIriSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtIriSurFr.Location = New System.Drawing.Point(84, 101)
        Me.txtIriSurFr.Name = "txtIriSurFr"
        Me.txtIriSurFr.orgDisableArrowKeys = False
        Me.txtIriSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtIriSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtIriSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtIriSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtIriSurFr.TabIndex = 8
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(611, 104)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(21, 13)
        Me.Label22.TabIndex = 84
        Me.Label22.Text = "～"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(189, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "～"
        '
        'lblCaseSurTitle
        '
        Me.lblCaseSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblCaseSurTitle.Location = New System.Drawing.Point(432, 101)
        Me.lblCaseSurTitle.Name = "lblCaseSurTitle"
        Me.lblCaseSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblCaseSurTitle.TabIndex = 81
        Me.lblCaseSurTitle.Text = "ケース数"
        Me.lblCaseSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIriSurTitle
        '
        Me.lblIriSurTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblIriSurTitle.Location = New System.Drawing.Point(7, 101)
        Me.lblIriSurTitle.Name = "lblIriSurTitle"
        Me.lblIriSurTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblIriSurTitle.TabIndex = 82
        Me.lblIriSurTitle.Text = "入数"
        Me.lblIriSurTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuTitle
        '
        Me.lblJyuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuTitle.Location = New System.Drawing.Point(7, 35)
        Me.lblJyuTitle.Name = "lblJyuTitle"
        Me.lblJyuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblJyuTitle.TabIndex = 0
        Me.lblJyuTitle.Text = "受注No"
        Me.lblJyuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJyuNoTo
        '
        Me.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoTo.Format = "Aa9"
        Me.txtJyuNoTo.HighlightText = True
        Me.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoTo.Location = New System.Drawing.Point(211, 35)
        Me.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoTo.Name = "txtJyuNoTo"
        Me.txtJyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtJyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoTo.TabIndex = 3
        Me.txtJyuNoTo.Text = "123456789"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'txtJyuNoFr
        '
        Me.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJyuNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtJyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtJyuNoFr.Format = "Aa9"
        Me.txtJyuNoFr.HighlightText = True
        Me.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNoFr.Location = New System.Drawing.Point(84, 35)
        Me.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtJyuNoFr.Name = "txtJyuNoFr"
        Me.txtJyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtJyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNoFr.TabIndex = 2
        Me.txtJyuNoFr.Text = "123456789"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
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
        'lblJyuNoKara
        '
        Me.lblJyuNoKara.AutoSize = True
        Me.lblJyuNoKara.Location = New System.Drawing.Point(187, 38)
        Me.lblJyuNoKara.Name = "lblJyuNoKara"
        Me.lblJyuNoKara.Size = New System.Drawing.Size(21, 13)
        Me.lblJyuNoKara.TabIndex = 20
        Me.lblJyuNoKara.Text = "～"
        '
        'txtKinTo
        '
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(635, 145)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 18
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboDenkuRm.BackColor = System.Drawing.Color.White
        Me.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboDenkuRm.DropDown.AllowResize = False
        Me.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboDenkuRm.ListHeaderPane.Visible = False
        Me.cboDenkuRm.Location = New System.Drawing.Point(84, 14)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboDenkuRm.Size = New System.Drawing.Size(126, 19)
        Me.cboDenkuRm.TabIndex = 0
        '
        'txtTankaTo
        '
        Me.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaTo.HighlightText = True
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaTo.Location = New System.Drawing.Point(211, 167)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.orgDisableArrowKeys = False
        Me.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTankaTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaTo.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaTo.TabIndex = 20
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(84, 57)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.ProductFromLabel
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 4
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'ProductFromLabel
        '
        Me.ProductFromLabel.AutoSize = True
        Me.ProductFromLabel.Location = New System.Drawing.Point(218, 60)
        Me.ProductFromLabel.Name = "lblHinRmFr"
        Me.ProductFromLabel.Size = New System.Drawing.Size(147, 13)
        Me.ProductFromLabel.TabIndex = 10
        Me.ProductFromLabel.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(211, 123)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.TabIndex = 13
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(432, 57)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.ItemRemarkToLabel
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 5
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'ItemRemarkToLabel
        '
        Me.ItemRemarkToLabel.AutoSize = True
        Me.ItemRemarkToLabel.Location = New System.Drawing.Point(569, 60)
        Me.ItemRemarkToLabel.Name = "lblHinRmTo"
        Me.ItemRemarkToLabel.Size = New System.Drawing.Size(63, 13)
        Me.ItemRemarkToLabel.TabIndex = 10
        Me.ItemRemarkToLabel.Text = "商品略名"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(508, 14)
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
        Me.txtSoukoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(569, 16)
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
        Me.pnlMark.Location = New System.Drawing.Point(508, 211)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(236, 19)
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
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(84, 79)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(126, 19)
        Me.txtHinmei.TabIndex = 6
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(218, 214)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "を含む"
        '
        'SpecTextBox
        '
        Me.SpecTextBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SpecTextBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SpecTextBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SpecTextBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SpecTextBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SpecTextBox.HighlightText = True
        Me.SpecTextBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.SpecTextBox.Location = New System.Drawing.Point(508, 79)
        Me.SpecTextBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.SpecTextBox.Name = "txtKikaku"
        Me.SpecTextBox.Size = New System.Drawing.Size(126, 19)
        Me.SpecTextBox.TabIndex = 7
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(640, 82)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "を含む"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(611, 148)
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
        Me.cboKazeiRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.cboKazeiRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiRm.ListHeaderPane.Visible = False
        Me.cboKazeiRm.Location = New System.Drawing.Point(705, 123)
        Me.cboKazeiRm.Name = "cboKazeiRm"
        Me.cboKazeiRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiRm.Size = New System.Drawing.Size(71, 19)
        Me.cboKazeiRm.TabIndex = 14
        '
        'ItemTypeComboBox
        '
        Me.ItemTypeComboBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ItemTypeComboBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemTypeComboBox.DropDown.AllowResize = False
        Me.ItemTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemTypeComboBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.ItemTypeComboBox.ForeColor = System.Drawing.Color.Black
        Me.ItemTypeComboBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.ItemTypeComboBox.ListHeaderPane.Visible = False
        Me.ItemTypeComboBox.Location = New System.Drawing.Point(417, 167)
        Me.ItemTypeComboBox.Name = "cboHinSyuRm"
        Me.ItemTypeComboBox.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ItemTypeComboBox.Size = New System.Drawing.Size(71, 19)
        Me.ItemTypeComboBox.TabIndex = 13
        Me.ItemTypeComboBox.Visible = False
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(187, 170)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "～"
        '
        'txtSurFr
        '
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(84, 123)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.TabIndex = 12
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(187, 126)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 13)
        Me.Label78.TabIndex = 14
        Me.Label78.Text = "～"
        '
        'txtTankaFr
        '
        Me.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTankaFr.HighlightText = True
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaFr.Location = New System.Drawing.Point(84, 167)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.TabIndex = 19
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(508, 145)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 17
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(405, 60)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(21, 13)
        Me.Label73.TabIndex = 14
        Me.Label73.Text = "～"
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(84, 211)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(126, 19)
        Me.txtBikou.TabIndex = 25
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(218, 82)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "を含む"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 57)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 79)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 123)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "数量"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(432, 211)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(7, 167)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(432, 145)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "金額"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(7, 211)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 1
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(635, 123)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(70, 19)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "税区分"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(340, 167)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 19)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "商品種別"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label37.Visible = False
        '
        'lblSoukoTitle
        '
        Me.lblSoukoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSoukoTitle.Location = New System.Drawing.Point(432, 14)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSoukoTitle.TabIndex = 1
        Me.lblSoukoTitle.Text = "倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm2Title
        '
        Me.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm2Title.Location = New System.Drawing.Point(432, 79)
        Me.lblHinNm2Title.Name = "lblHinNm2Title"
        Me.lblHinNm2Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinNm2Title.TabIndex = 1
        Me.lblHinNm2Title.Text = "規格・型番"
        Me.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(803, 273)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(その他)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.lblGaikokuFl_Title)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Soto)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Uti)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTab3.Controls.Add(Me.ItemBrandNameLabel3)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTab3.Controls.Add(Me.ItemBrandNameLabel2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab3.Controls.Add(Me.Label75)
        Me.pnlTab3.Controls.Add(Me.Label74)
        Me.pnlTab3.Controls.Add(Me.lblSirTanRm)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn1)
        Me.pnlTab3.Controls.Add(Me.lblSirBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtSirSime)
        Me.pnlTab3.Controls.Add(Me.Label63)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTab3.Controls.Add(Me.ItemBrandNameLabel1)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab3.Controls.Add(Me.Label52)
        Me.pnlTab3.Controls.Add(Me.Label48)
        Me.pnlTab3.Controls.Add(Me.Label47)
        Me.pnlTab3.Controls.Add(Me.Label30)
        Me.pnlTab3.Controls.Add(Me.SupplierBrandNameLabel)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn3)
        Me.pnlTab3.Controls.Add(Me.ItemClassNameLabel5)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab3.Controls.Add(Me.SupplierClassNameLabel5)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn4)
        Me.pnlTab3.Controls.Add(Me.ItemClassNameLabel4)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab3.Controls.Add(Me.SupplierClassNameLabel4)
        Me.pnlTab3.Controls.Add(Me.txtSirskKbn5)
        Me.pnlTab3.Controls.Add(Me.ItemClassNameLabel3)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab3.Controls.Add(Me.SupplierClassNameLabel3)
    End Sub

End Class
