Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'txtSirskCd
        '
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
        Me.txtSirskCd.TabIndex = 34
        Me.txtSirskCd.Text = "12345678901234"
        Me.txtSirskCd.Visible = False
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(757, 31)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 10
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        Me.lblSirskRm.Visible = False
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(509, 7)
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
        Me.lblSoukoNm.Location = New System.Drawing.Point(568, 10)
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
        Me.pnlMark.Location = New System.Drawing.Point(510, 227)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(229, 19)
        Me.pnlMark.TabIndex = 33
        '
        'radMarkAll
        '
        Me.radMarkAll.AutoSize = True
        Me.radMarkAll.Location = New System.Drawing.Point(16, 1)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.radMarkAll.TabIndex = 31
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
        Me.radMarkNasi.TabIndex = 33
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
        Me.radMarkAri.TabIndex = 32
        Me.radMarkAri.TabStop = True
        Me.radMarkAri.Text = "あり"
        Me.radMarkAri.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(216, 230)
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
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku.Location = New System.Drawing.Point(509, 72)
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(126, 19)
        Me.txtKikaku.TabIndex = 7
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(643, 75)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "を含む"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(614, 164)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "～"
        '
        'cboKazeiRm
        '
        Me.cboKazeiRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKazeiRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboKazeiRm.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboKazeiRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.cboKazeiRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiRm.ListHeaderPane.Visible = False
        Me.cboKazeiRm.Location = New System.Drawing.Point(708, 139)
        Me.cboKazeiRm.Name = "cboKazeiRm"
        Me.cboKazeiRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiRm.Size = New System.Drawing.Size(71, 19)
        Me.cboKazeiRm.TabIndex = 19
        '
        'cboHinSyuRm
        '
        Me.cboHinSyuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboHinSyuRm.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboHinSyuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboHinSyuRm.ForeColor = System.Drawing.Color.Black
        Me.cboHinSyuRm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHinSyuRm.ListHeaderPane.Visible = False
        Me.cboHinSyuRm.Location = New System.Drawing.Point(509, 139)
        Me.cboHinSyuRm.Name = "cboHinSyuRm"
        Me.cboHinSyuRm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuRm.Size = New System.Drawing.Size(71, 19)
        Me.cboHinSyuRm.TabIndex = 18
        Me.cboHinSyuRm.Visible = False
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(189, 164)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(21, 13)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "～"
        '
        'txtJurFr
        '
        Me.txtJurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJurFr.HighlightText = True
        Me.txtJurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJurFr.Location = New System.Drawing.Point(84, 94)
        Me.txtJurFr.Name = "txtJurFr"
        Me.txtJurFr.orgDisableArrowKeys = False
        Me.txtJurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtJurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtJurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtJurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtJurFr.TabIndex = 8
        '
        'txtSurFr
        '
        Me.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSurFr.HighlightText = True
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSurFr.Location = New System.Drawing.Point(84, 139)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.orgDisableArrowKeys = False
        Me.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtSurFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSurFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSurFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSurFr.TabIndex = 16
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(189, 97)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(21, 13)
        Me.Label66.TabIndex = 9
        Me.Label66.Text = "～"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(189, 142)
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
        Me.txtTankaFr.Location = New System.Drawing.Point(84, 161)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.TabIndex = 20
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(509, 161)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 22
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(405, 53)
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
        Me.txtBikou.Location = New System.Drawing.Point(84, 227)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(126, 19)
        Me.txtBikou.TabIndex = 32
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(216, 75)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "を含む"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 72)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(7, 94)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(77, 19)
        Me.Label65.TabIndex = 1
        Me.Label65.Text = "重量"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 139)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 19)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "数量"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(432, 227)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 19)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "マーク"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(7, 161)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskTitle
        '
        Me.lblSirskTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirskTitle.Location = New System.Drawing.Point(554, 28)
        Me.lblSirskTitle.Name = "lblSirskTitle"
        Me.lblSirskTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSirskTitle.TabIndex = 1
        Me.lblSirskTitle.Text = "仕入先"
        Me.lblSirskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSirskTitle.Visible = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(432, 161)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 1
        Me.Label34.Text = "金額"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(7, 227)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(77, 19)
        Me.Label82.TabIndex = 1
        Me.Label82.Text = "備考"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(432, 139)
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
        Me.lblSoukoTitle.Location = New System.Drawing.Point(432, 7)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSoukoTitle.TabIndex = 1
        Me.lblSoukoTitle.Text = "倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm2Title
        '
        Me.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm2Title.Location = New System.Drawing.Point(432, 72)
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
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(84, 72)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(126, 19)
        Me.txtHinmei.TabIndex = 6
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.pnlTab5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(803, 293)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "抜粋条件(その他)"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pnlTab5
        '
        Me.pnlTab5.Controls.Add(Me.chkGaikoku_Soto)
        Me.pnlTab5.Controls.Add(Me.chkGaikoku_Uti)
        Me.pnlTab5.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlTab5.Controls.Add(Me.Label31)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab5.Controls.Add(Me.Label59)
        Me.pnlTab5.Controls.Add(Me.chkLotFl_Lot)
        Me.pnlTab5.Controls.Add(Me.chkLotFl_Normal)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab5.Controls.Add(Me.Label75)
        Me.pnlTab5.Controls.Add(Me.Label74)
        Me.pnlTab5.Controls.Add(Me.lblTokTanRm)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTab5.Controls.Add(Me.lblTokBukaRm)
        Me.pnlTab5.Controls.Add(Me.txtTokSime)
        Me.pnlTab5.Controls.Add(Me.Label63)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTab5.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm5)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm4)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm3)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm2)
        Me.pnlTab5.Controls.Add(Me.lblTokBnrNm1)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTab5.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab5.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd5)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd4)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd3)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd2)
        Me.pnlTab5.Controls.Add(Me.txtTokBnrCd1)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab5.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTab5.Controls.Add(Me.cboTokJigyou)
        Me.pnlTab5.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtTokBukaCd)
        Me.pnlTab5.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTab5.Controls.Add(Me.txtTokTanCd)
        Me.pnlTab5.Controls.Add(Me.Label43)
        Me.pnlTab5.Controls.Add(Me.Label38)
        Me.pnlTab5.Controls.Add(Me.Label44)
        Me.pnlTab5.Controls.Add(Me.Label39)
        Me.pnlTab5.Controls.Add(Me.lblGaikokuFl_Title)
        Me.pnlTab5.Controls.Add(Me.Label45)
        Me.pnlTab5.Controls.Add(Me.Label40)
        Me.pnlTab5.Controls.Add(Me.Label42)
        Me.pnlTab5.Controls.Add(Me.Label41)
        Me.pnlTab5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab5.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab5.Name = "pnlTab5"
        Me.pnlTab5.Size = New System.Drawing.Size(797, 287)
        Me.pnlTab5.TabIndex = 19
        '
        'chkGaikoku_Soto
        '
        Me.chkGaikoku_Soto.AutoSize = True
        Me.chkGaikoku_Soto.Checked = True
        Me.chkGaikoku_Soto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Soto.Location = New System.Drawing.Point(158, 141)
        Me.chkGaikoku_Soto.Name = "chkGaikoku_Soto"
        Me.chkGaikoku_Soto.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Soto.TabIndex = 16
        Me.chkGaikoku_Soto.Text = "海外"
        Me.chkGaikoku_Soto.UseVisualStyleBackColor = True
        '
        'chkGaikoku_Uti
        '
        Me.chkGaikoku_Uti.AutoSize = True
        Me.chkGaikoku_Uti.Checked = True
        Me.chkGaikoku_Uti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Uti.Location = New System.Drawing.Point(98, 141)
        Me.chkGaikoku_Uti.Name = "chkGaikoku_Uti"
        Me.chkGaikoku_Uti.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Uti.TabIndex = 15
        Me.chkGaikoku_Uti.Text = "国内"
        Me.chkGaikoku_Uti.UseVisualStyleBackColor = True
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboNyukinGrpKbn.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(395, 95)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(126, 19)
        Me.cboNyukinGrpKbn.TabIndex = 11
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(318, 95)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(77, 19)
        Me.Label31.TabIndex = 39
        Me.Label31.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(609, 256)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 38
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(548, 253)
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
        Me.txtHinBnrCd6.TabIndex = 29
        Me.txtHinBnrCd6.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(381, 256)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 37
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(321, 253)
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
        Me.txtHinBnrCd5.TabIndex = 28
        Me.txtHinBnrCd5.Text = "1234"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(154, 256)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm4.TabIndex = 33
        Me.lblHinBnrNm4.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(93, 253)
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
        Me.txtHinBnrCd4.TabIndex = 27
        Me.txtHinBnrCd4.Text = "1234"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label59.Location = New System.Drawing.Point(16, 187)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(77, 19)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "ﾛｯﾄ区分"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkLotFl_Lot
        '
        Me.chkLotFl_Lot.AutoSize = True
        Me.chkLotFl_Lot.Checked = True
        Me.chkLotFl_Lot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLotFl_Lot.Location = New System.Drawing.Point(183, 189)
        Me.chkLotFl_Lot.Name = "chkLotFl_Lot"
        Me.chkLotFl_Lot.Size = New System.Drawing.Size(75, 17)
        Me.chkLotFl_Lot.TabIndex = 18
        Me.chkLotFl_Lot.Text = "ﾛｯﾄ商品"
        Me.chkLotFl_Lot.UseVisualStyleBackColor = True
        '
        'chkLotFl_Normal
        '
        Me.chkLotFl_Normal.AutoSize = True
        Me.chkLotFl_Normal.Checked = True
        Me.chkLotFl_Normal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLotFl_Normal.Location = New System.Drawing.Point(97, 189)
        Me.chkLotFl_Normal.Name = "chkLotFl_Normal"
        Me.chkLotFl_Normal.Size = New System.Drawing.Size(82, 17)
        Me.chkLotFl_Normal.TabIndex = 17
        Me.chkLotFl_Normal.Text = "通常商品"
        Me.chkLotFl_Normal.UseVisualStyleBackColor = True
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(609, 237)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 25
        Me.lblHinBnrNm3.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(548, 234)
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
        Me.txtHinBnrCd3.TabIndex = 26
        Me.txtHinBnrCd3.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(381, 237)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 24
        Me.lblHinBnrNm2.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(321, 234)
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
        Me.txtHinBnrCd2.TabIndex = 25
        Me.txtHinBnrCd2.Text = "1234"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 171)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(105, 13)
        Me.Label75.TabIndex = 18
        Me.Label75.Text = "商品マスタ条件"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 15)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "得意先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokTanRm
        '
        Me.lblTokTanRm.AutoSize = True
        Me.lblTokTanRm.Location = New System.Drawing.Point(685, 120)
        Me.lblTokTanRm.Name = "lblTokTanRm"
        Me.lblTokTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTokTanRm.TabIndex = 16
        Me.lblTokTanRm.Text = "担当略名"
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(177, 33)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 0
        '
        'lblTokBukaRm
        '
        Me.lblTokBukaRm.AutoSize = True
        Me.lblTokBukaRm.Location = New System.Drawing.Point(456, 120)
        Me.lblTokBukaRm.Name = "lblTokBukaRm"
        Me.lblTokBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBukaRm.TabIndex = 17
        Me.lblTokBukaRm.Text = "部課略名Ｑ"
        '
        'txtTokSime
        '
        Me.txtTokSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokSime.BackColor = System.Drawing.Color.White
        Me.txtTokSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokSime.ForeColor = System.Drawing.Color.Black
        Me.txtTokSime.Format = "9"
        Me.txtTokSime.HighlightText = True
        Me.txtTokSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokSime.Location = New System.Drawing.Point(94, 95)
        Me.txtTokSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokSime.Name = "txtTokSime"
        Me.txtTokSime.Size = New System.Drawing.Size(28, 19)
        Me.txtTokSime.TabIndex = 10
        Me.txtTokSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(120, 98)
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
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 210)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 19
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(287, 33)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 1
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(154, 237)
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
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 210)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 20
        '
        'lblTokBnrNm5
        '
        Me.lblTokBnrNm5.AutoSize = True
        Me.lblTokBnrNm5.Location = New System.Drawing.Point(381, 77)
        Me.lblTokBnrNm5.Name = "lblTokBnrNm5"
        Me.lblTokBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm5.TabIndex = 12
        Me.lblTokBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm4
        '
        Me.lblTokBnrNm4.AutoSize = True
        Me.lblTokBnrNm4.Location = New System.Drawing.Point(154, 77)
        Me.lblTokBnrNm4.Name = "lblTokBnrNm4"
        Me.lblTokBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm4.TabIndex = 12
        Me.lblTokBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm3
        '
        Me.lblTokBnrNm3.AutoSize = True
        Me.lblTokBnrNm3.Location = New System.Drawing.Point(609, 58)
        Me.lblTokBnrNm3.Name = "lblTokBnrNm3"
        Me.lblTokBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm3.TabIndex = 12
        Me.lblTokBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm2
        '
        Me.lblTokBnrNm2.AutoSize = True
        Me.lblTokBnrNm2.Location = New System.Drawing.Point(381, 58)
        Me.lblTokBnrNm2.Name = "lblTokBnrNm2"
        Me.lblTokBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm2.TabIndex = 12
        Me.lblTokBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm1
        '
        Me.lblTokBnrNm1.AutoSize = True
        Me.lblTokBnrNm1.Location = New System.Drawing.Point(154, 58)
        Me.lblTokBnrNm1.Name = "lblTokBnrNm1"
        Me.lblTokBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm1.TabIndex = 12
        Me.lblTokBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(401, 33)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 2
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(559, 213)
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
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 210)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 21
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(559, 36)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 9
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(520, 33)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 3
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(437, 213)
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
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(520, 210)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 22
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(437, 36)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 9
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
    End Sub

End Class
