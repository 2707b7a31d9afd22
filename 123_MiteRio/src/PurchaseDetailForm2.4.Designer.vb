Partial Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 6
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(220, 56)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 10
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSurTo
        '
        Me.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurTo.HighlightText = True
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurTo.Location = New System.Drawing.Point(213, 141)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.orgDisableArrowKeys = False
        Me.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Remain
        Me.txtSurTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSurTo.TabIndex = 19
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
        Me.txtHinCdTo.Location = New System.Drawing.Point(434, 53)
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
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 7
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(569, 56)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRmTo.TabIndex = 10
        Me.lblHinRmTo.Text = "商品略名"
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
        Me.txtSoukoCd.Location = New System.Drawing.Point(511, 10)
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
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(569, 13)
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
        Me.pnlMark.Location = New System.Drawing.Point(510, 229)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 35
        '
        'radMarkAll
        '
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 32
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
        Me.radMarkNasi.TabIndex = 34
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
        Me.radMarkAri.TabIndex = 33
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(220, 232)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "を含む"
        '
        'SpecText
        '
        Me.SpecText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SpecText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SpecText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SpecText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SpecText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.SpecText.HighlightText = True
        Me.SpecText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.SpecText.Location = New System.Drawing.Point(511, 75)
        Me.SpecText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.SpecText.Name = "SpecText"
        Me.SpecText.Size = New System.Drawing.Size(126, 19)
        Me.SpecText.TabIndex = 9
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(667, 78)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "を含む"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(615, 166)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "～"
        '
        'TaxTypeCombo
        '
        Me.TaxTypeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.TaxTypeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.TaxTypeCombo.DropDown.AllowResize = False
        Me.TaxTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxTypeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.TaxTypeCombo.ForeColor = System.Drawing.Color.Black
        Me.TaxTypeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TaxTypeCombo.ListHeaderPane.Visible = False
        Me.TaxTypeCombo.Location = New System.Drawing.Point(709, 140)
        Me.TaxTypeCombo.Name = "TaxTypeCombo"
        Me.TaxTypeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.TaxTypeCombo.Size = New System.Drawing.Size(71, 19)
        Me.TaxTypeCombo.TabIndex = 21
        '
        'ItemTypeCombo
        '
        Me.ItemTypeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ItemTypeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemTypeCombo.DropDown.AllowResize = False
        Me.ItemTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemTypeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ItemTypeCombo.ForeColor = System.Drawing.Color.Black
        Me.ItemTypeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.ItemTypeCombo.ListHeaderPane.Visible = False
        Me.ItemTypeCombo.Location = New System.Drawing.Point(511, 141)
        Me.ItemTypeCombo.Name = "ItemTypeCombo"
        Me.ItemTypeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ItemTypeCombo.Size = New System.Drawing.Size(71, 19)
        Me.ItemTypeCombo.TabIndex = 20
        Me.ItemTypeCombo.Visible = False
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(191, 166)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "～"
        '
        'txtSurFr
        '
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(86, 141)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Remain
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.TabIndex = 18
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(191, 144)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(21, 13)
        Me.Label78.TabIndex = 14
        Me.Label78.Text = "～"
        '
        'txtTankaFr
        '
        Me.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTankaFr.HighlightText = True
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTankaFr.Location = New System.Drawing.Point(86, 163)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Remain
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.TabIndex = 22
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(510, 163)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Remain
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 24
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(407, 56)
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
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(86, 229)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(126, 19)
        Me.txtBikou.TabIndex = 34
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(220, 78)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "を含む"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(9, 53)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(9, 75)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(9, 141)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "数量"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(434, 229)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(9, 163)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(434, 163)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "金額"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(9, 229)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 1
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(638, 140)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(70, 19)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "税区分"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(434, 141)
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
        Me.lblSoukoTitle.Location = New System.Drawing.Point(434, 10)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSoukoTitle.TabIndex = 1
        Me.lblSoukoTitle.Text = "倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm2Title
        '
        Me.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm2Title.Location = New System.Drawing.Point(434, 75)
        Me.lblHinNm2Title.Name = "lblHinNm2Title"
        Me.lblHinNm2Title.Size = New System.Drawing.Size(77, 19)
        Me.lblHinNm2Title.TabIndex = 1
        Me.lblHinNm2Title.Text = "規格・型番"
        Me.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtHinmei.Location = New System.Drawing.Point(86, 75)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(126, 19)
        Me.txtHinmei.TabIndex = 8
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.pnlTab5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(803, 273)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "抜粋条件(その他)"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pnlTab5
        '
        Me.pnlTab5.Controls.Add(Me.lblGaikokuFl_Title)
        Me.pnlTab5.Controls.Add(Me.chkGaikoku_Soto)
        Me.pnlTab5.Controls.Add(Me.ForeignDomesticCheck)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab5.Controls.Add(Me.Label75)
        Me.pnlTab5.Controls.Add(Me.Label74)
        Me.pnlTab5.Controls.Add(Me.lblSirTanRm)
        Me.pnlTab5.Controls.Add(Me.txtSirskKbn1)
        Me.pnlTab5.Controls.Add(Me.lblSirBukaRm)
        Me.pnlTab5.Controls.Add(Me.txtSirSime)
        Me.pnlTab5.Controls.Add(Me.Label63)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab5.Controls.Add(Me.txtSirskKbn2)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab5.Controls.Add(Me.lblSirBnrNm5)
        Me.pnlTab5.Controls.Add(Me.lblSirBnrNm4)
        Me.pnlTab5.Controls.Add(Me.lblSirBnrNm3)
        Me.pnlTab5.Controls.Add(Me.lblSirBnrNm2)
        Me.pnlTab5.Controls.Add(Me.lblSirBnrNm1)
        Me.pnlTab5.Controls.Add(Me.txtSirskKbn3)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab5.Controls.Add(Me.lblSirskKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtSirskKbn4)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab5.Controls.Add(Me.lblSirskKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtSirskKbn5)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab5.Controls.Add(Me.lblSirskKbnNm3)
        Me.pnlTab5.Controls.Add(Me.SupplierGroupCodeBox5)
        Me.pnlTab5.Controls.Add(Me.SupplierGroupCodeBox4)
        Me.pnlTab5.Controls.Add(Me.SupplierGroupCodeBox3)
        Me.pnlTab5.Controls.Add(Me.SupplierGroupCodeBox2)
        Me.pnlTab5.Controls.Add(Me.SupplierGroupCodeBox1)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab5.Controls.Add(Me.lblSirskKbnNm2)
        Me.pnlTab5.Controls.Add(Me.SupplierBusinessCombo)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtSirBukaCd)
        Me.pnlTab5.Controls.Add(Me.lblSirskKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtSirTanCd)
        Me.pnlTab5.Controls.Add(Me.Label43)
        Me.pnlTab5.Controls.Add(Me.Label38)
        Me.pnlTab5.Controls.Add(Me.Label44)
        Me.pnlTab5.Controls.Add(Me.Label39)
        Me.pnlTab5.Controls.Add(Me.Label45)
        Me.pnlTab5.Controls.Add(Me.Label40)
        Me.pnlTab5.Controls.Add(Me.Label42)
        Me.pnlTab5.Controls.Add(Me.Label41)
        Me.pnlTab5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab5.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab5.Name = "pnlTab5"
        Me.pnlTab5.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab5.TabIndex = 19
        '
        'lblGaikokuFl_Title
        '
        Me.lblGaikokuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikokuFl_Title.Location = New System.Drawing.Point(16, 137)
        Me.lblGaikokuFl_Title.Name = "lblGaikokuFl_Title"
        Me.lblGaikokuFl_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaikokuFl_Title.TabIndex = 67
        Me.lblGaikokuFl_Title.Text = "国内/海外"
        Me.lblGaikokuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGaikoku_Soto
        '
        Me.chkGaikoku_Soto.AutoSize = True
        Me.chkGaikoku_Soto.Checked = True
        Me.chkGaikoku_Soto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Soto.Location = New System.Drawing.Point(157, 139)
        Me.chkGaikoku_Soto.Name = "chkGaikoku_Soto"
        Me.chkGaikoku_Soto.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Soto.TabIndex = 15
        Me.chkGaikoku_Soto.Text = "海外"
        Me.chkGaikoku_Soto.UseVisualStyleBackColor = True
        '
        'ForeignDomesticCheck
        '
        Me.ForeignDomesticCheck.AutoSize = True
        Me.ForeignDomesticCheck.Checked = True
        Me.ForeignDomesticCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ForeignDomesticCheck.Location = New System.Drawing.Point(97, 139)
        Me.ForeignDomesticCheck.Name = "ForeignDomesticCheck"
        Me.ForeignDomesticCheck.Size = New System.Drawing.Size(54, 17)
        Me.ForeignDomesticCheck.TabIndex = 14
        Me.ForeignDomesticCheck.Text = "国内"
        Me.ForeignDomesticCheck.UseVisualStyleBackColor = True
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(609, 237)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 47
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(548, 234)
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
        Me.txtHinBnrCd6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd6.TabIndex = 26
        Me.txtHinBnrCd6.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(381, 237)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 46
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(321, 234)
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
        Me.txtHinBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd5.TabIndex = 25
        Me.txtHinBnrCd5.Text = "1234"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(154, 237)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm4.TabIndex = 42
        Me.lblHinBnrNm4.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(93, 234)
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
        Me.txtHinBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd4.TabIndex = 24
        Me.txtHinBnrCd4.Text = "1234"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(609, 217)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 25
        Me.lblHinBnrNm3.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(548, 214)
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
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 23
        Me.txtHinBnrCd3.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(381, 217)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 24
        Me.lblHinBnrNm2.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(321, 214)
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
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 22
        Me.txtHinBnrCd2.Text = "1234"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 173)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(105, 13)
        Me.Label75.TabIndex = 18
        Me.Label75.Text = "商品マスタ条件"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "仕入先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirTanRm
        '
        Me.lblSirTanRm.AutoSize = True
        Me.lblSirTanRm.Location = New System.Drawing.Point(684, 118)
        Me.lblSirTanRm.Name = "lblSirTanRm"
        Me.lblSirTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblSirTanRm.TabIndex = 16
        Me.lblSirTanRm.Text = "担当略名"
        '
        'txtSirskKbn1
        '
        Me.txtSirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSirskKbn1.Format = "H"
        Me.txtSirskKbn1.HighlightText = True
        Me.txtSirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn1.Location = New System.Drawing.Point(177, 33)
        Me.txtSirskKbn1.MaxLength = 1
        Me.txtSirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn1.TabIndex = 0
        '
        'lblSirBukaRm
        '
        Me.lblSirBukaRm.AutoSize = True
        Me.lblSirBukaRm.Location = New System.Drawing.Point(450, 118)
        Me.lblSirBukaRm.Name = "lblSirBukaRm"
        Me.lblSirBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSirBukaRm.TabIndex = 17
        Me.lblSirBukaRm.Text = "部課略名Ｑ"
        '
        'txtSirSime
        '
        Me.txtSirSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirSime.BackColor = System.Drawing.Color.White
        Me.txtSirSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirSime.ForeColor = System.Drawing.Color.Black
        Me.txtSirSime.Format = "9"
        Me.txtSirSime.HighlightText = True
        Me.txtSirSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirSime.Location = New System.Drawing.Point(93, 93)
        Me.txtSirSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirSime.Name = "txtSirSime"
        Me.txtSirSime.Size = New System.Drawing.Size(28, 19)
        Me.txtSirSime.TabIndex = 10
        Me.txtSirSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(119, 96)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(161, 13)
        Me.Label63.TabIndex = 12
        Me.Label63.Text = "(月末=99、都度請求=0）"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 190)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 16
        '
        'txtSirskKbn2
        '
        Me.txtSirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn2.Format = "H"
        Me.txtSirskKbn2.HighlightText = True
        Me.txtSirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn2.Location = New System.Drawing.Point(287, 33)
        Me.txtSirskKbn2.MaxLength = 1
        Me.txtSirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn2.TabIndex = 1
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(154, 217)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "商品分類名１２３４５"
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 190)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 17
        '
        'lblSirBnrNm5
        '
        Me.lblSirBnrNm5.AutoSize = True
        Me.lblSirBnrNm5.Location = New System.Drawing.Point(381, 76)
        Me.lblSirBnrNm5.Name = "lblSirBnrNm5"
        Me.lblSirBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm5.TabIndex = 12
        Me.lblSirBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'lblSirBnrNm4
        '
        Me.lblSirBnrNm4.AutoSize = True
        Me.lblSirBnrNm4.Location = New System.Drawing.Point(154, 76)
        Me.lblSirBnrNm4.Name = "lblSirBnrNm4"
        Me.lblSirBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm4.TabIndex = 12
        Me.lblSirBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'lblSirBnrNm3
        '
        Me.lblSirBnrNm3.AutoSize = True
        Me.lblSirBnrNm3.Location = New System.Drawing.Point(609, 58)
        Me.lblSirBnrNm3.Name = "lblSirBnrNm3"
        Me.lblSirBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm3.TabIndex = 12
        Me.lblSirBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'lblSirBnrNm2
        '
        Me.lblSirBnrNm2.AutoSize = True
        Me.lblSirBnrNm2.Location = New System.Drawing.Point(381, 58)
        Me.lblSirBnrNm2.Name = "lblSirBnrNm2"
        Me.lblSirBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm2.TabIndex = 12
        Me.lblSirBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'lblSirBnrNm1
        '
        Me.lblSirBnrNm1.AutoSize = True
        Me.lblSirBnrNm1.Location = New System.Drawing.Point(154, 58)
        Me.lblSirBnrNm1.Name = "lblSirBnrNm1"
        Me.lblSirBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblSirBnrNm1.TabIndex = 12
        Me.lblSirBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'txtSirskKbn3
        '
        Me.txtSirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn3.Format = "H"
        Me.txtSirskKbn3.HighlightText = True
        Me.txtSirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn3.Location = New System.Drawing.Point(401, 33)
        Me.txtSirskKbn3.MaxLength = 1
        Me.txtSirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn3.TabIndex = 2
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(559, 193)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 9
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 190)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 18
        '
        'lblSirskKbnNm5
        '
        Me.lblSirskKbnNm5.AutoSize = True
        Me.lblSirskKbnNm5.Location = New System.Drawing.Point(559, 36)
        Me.lblSirskKbnNm5.Name = "lblSirskKbnNm5"
        Me.lblSirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm5.TabIndex = 9
        Me.lblSirskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn4
        '
        Me.txtSirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn4.Format = "H"
        Me.txtSirskKbn4.HighlightText = True
        Me.txtSirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn4.Location = New System.Drawing.Point(520, 33)
        Me.txtSirskKbn4.MaxLength = 1
        Me.txtSirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn4.TabIndex = 3
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(437, 193)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 9
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(520, 190)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 19
        '
        'lblSirskKbnNm4
        '
        Me.lblSirskKbnNm4.AutoSize = True
        Me.lblSirskKbnNm4.Location = New System.Drawing.Point(437, 36)
        Me.lblSirskKbnNm4.Name = "lblSirskKbnNm4"
        Me.lblSirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm4.TabIndex = 9
        Me.lblSirskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtSirskKbn5
        '
        Me.txtSirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskKbn5.Format = "H"
        Me.txtSirskKbn5.HighlightText = True
        Me.txtSirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskKbn5.Location = New System.Drawing.Point(642, 33)
        Me.txtSirskKbn5.MaxLength = 1
        Me.txtSirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSirskKbn5.TabIndex = 4
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(322, 193)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 9
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
    End Sub
End Class
