Partial Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''デザイナーのサポートに必要なメソッドです。このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseDetailForm2))
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(642, 190)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 20
        '
        'lblSirskKbnNm3
        '
        Me.lblSirskKbnNm3.AutoSize = True
        Me.lblSirskKbnNm3.Location = New System.Drawing.Point(322, 36)
        Me.lblSirskKbnNm3.Name = "lblSirskKbnNm3"
        Me.lblSirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm3.TabIndex = 9
        Me.lblSirskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'SupplierGroupCodeBox5
        '
        Me.SupplierGroupCodeBox5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierGroupCodeBox5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierGroupCodeBox5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierGroupCodeBox5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierGroupCodeBox5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierGroupCodeBox5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierGroupCodeBox5.Format = "Aa9#"
        Me.SupplierGroupCodeBox5.HighlightText = True
        Me.SupplierGroupCodeBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierGroupCodeBox5.Location = New System.Drawing.Point(321, 73)
        Me.SupplierGroupCodeBox5.MaxLength = 4
        Me.SupplierGroupCodeBox5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.SupplierGroupCodeBox5.Name = "SupplierGroupCodeBox5"
        Me.SupplierGroupCodeBox5.orgInvalidCdClear = True
        Me.SupplierGroupCodeBox5.orgLabelNm1 = Nothing
        Me.SupplierGroupCodeBox5.orgLabelNm2 = Nothing
        Me.SupplierGroupCodeBox5.orgLabelRm = Me.lblSirBnrNm5
        Me.SupplierGroupCodeBox5.orgNeedKeyDownSansyo = True
        Me.SupplierGroupCodeBox5.orgNeedValidCheck = True
        Me.SupplierGroupCodeBox5.orgNeedZaikoYou = False
        Me.SupplierGroupCodeBox5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierGroupCodeBox5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.SupplierGroupCodeBox5.Size = New System.Drawing.Size(55, 19)
        Me.SupplierGroupCodeBox5.TabIndex = 9
        Me.SupplierGroupCodeBox5.Text = "1234"
        '
        'SupplierGroupCodeBox4
        '
        Me.SupplierGroupCodeBox4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierGroupCodeBox4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierGroupCodeBox4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierGroupCodeBox4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierGroupCodeBox4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierGroupCodeBox4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierGroupCodeBox4.Format = "Aa9#"
        Me.SupplierGroupCodeBox4.HighlightText = True
        Me.SupplierGroupCodeBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierGroupCodeBox4.Location = New System.Drawing.Point(93, 73)
        Me.SupplierGroupCodeBox4.MaxLength = 4
        Me.SupplierGroupCodeBox4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.SupplierGroupCodeBox4.Name = "SupplierGroupCodeBox4"
        Me.SupplierGroupCodeBox4.orgInvalidCdClear = True
        Me.SupplierGroupCodeBox4.orgLabelNm1 = Nothing
        Me.SupplierGroupCodeBox4.orgLabelNm2 = Nothing
        Me.SupplierGroupCodeBox4.orgLabelRm = Me.lblSirBnrNm4
        Me.SupplierGroupCodeBox4.orgNeedKeyDownSansyo = True
        Me.SupplierGroupCodeBox4.orgNeedValidCheck = True
        Me.SupplierGroupCodeBox4.orgNeedZaikoYou = False
        Me.SupplierGroupCodeBox4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierGroupCodeBox4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.SupplierGroupCodeBox4.Size = New System.Drawing.Size(55, 19)
        Me.SupplierGroupCodeBox4.TabIndex = 8
        Me.SupplierGroupCodeBox4.Text = "1234"
        '
        'SupplierGroupCodeBox3
        '
        Me.SupplierGroupCodeBox3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierGroupCodeBox3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierGroupCodeBox3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierGroupCodeBox3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierGroupCodeBox3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierGroupCodeBox3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierGroupCodeBox3.Format = "Aa9#"
        Me.SupplierGroupCodeBox3.HighlightText = True
        Me.SupplierGroupCodeBox3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierGroupCodeBox3.Location = New System.Drawing.Point(548, 55)
        Me.SupplierGroupCodeBox3.MaxLength = 4
        Me.SupplierGroupCodeBox3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.SupplierGroupCodeBox3.Name = "SupplierGroupCodeBox3"
        Me.SupplierGroupCodeBox3.orgInvalidCdClear = True
        Me.SupplierGroupCodeBox3.orgLabelNm1 = Nothing
        Me.SupplierGroupCodeBox3.orgLabelNm2 = Nothing
        Me.SupplierGroupCodeBox3.orgLabelRm = Me.lblSirBnrNm3
        Me.SupplierGroupCodeBox3.orgNeedKeyDownSansyo = True
        Me.SupplierGroupCodeBox3.orgNeedValidCheck = True
        Me.SupplierGroupCodeBox3.orgNeedZaikoYou = False
        Me.SupplierGroupCodeBox3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierGroupCodeBox3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.SupplierGroupCodeBox3.Size = New System.Drawing.Size(55, 19)
        Me.SupplierGroupCodeBox3.TabIndex = 7
        Me.SupplierGroupCodeBox3.Text = "1234"
        '
        'SupplierGroupCodeBox2
        '
        Me.SupplierGroupCodeBox2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierGroupCodeBox2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierGroupCodeBox2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierGroupCodeBox2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierGroupCodeBox2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierGroupCodeBox2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierGroupCodeBox2.Format = "Aa9#"
        Me.SupplierGroupCodeBox2.HighlightText = True
        Me.SupplierGroupCodeBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierGroupCodeBox2.Location = New System.Drawing.Point(321, 55)
        Me.SupplierGroupCodeBox2.MaxLength = 4
        Me.SupplierGroupCodeBox2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.SupplierGroupCodeBox2.Name = "SupplierGroupCodeBox2"
        Me.SupplierGroupCodeBox2.orgInvalidCdClear = True
        Me.SupplierGroupCodeBox2.orgLabelNm1 = Nothing
        Me.SupplierGroupCodeBox2.orgLabelNm2 = Nothing
        Me.SupplierGroupCodeBox2.orgLabelRm = Me.lblSirBnrNm2
        Me.SupplierGroupCodeBox2.orgNeedKeyDownSansyo = True
        Me.SupplierGroupCodeBox2.orgNeedValidCheck = True
        Me.SupplierGroupCodeBox2.orgNeedZaikoYou = False
        Me.SupplierGroupCodeBox2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierGroupCodeBox2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.SupplierGroupCodeBox2.Size = New System.Drawing.Size(55, 19)
        Me.SupplierGroupCodeBox2.TabIndex = 6
        Me.SupplierGroupCodeBox2.Text = "1234"
        '
        'SupplierGroupCodeBox1
        '
        Me.SupplierGroupCodeBox1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierGroupCodeBox1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierGroupCodeBox1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierGroupCodeBox1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierGroupCodeBox1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierGroupCodeBox1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierGroupCodeBox1.Format = "Aa9#"
        Me.SupplierGroupCodeBox1.HighlightText = True
        Me.SupplierGroupCodeBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierGroupCodeBox1.Location = New System.Drawing.Point(93, 55)
        Me.SupplierGroupCodeBox1.MaxLength = 4
        Me.SupplierGroupCodeBox1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.SupplierGroupCodeBox1.Name = "SupplierGroupCodeBox1"
        Me.SupplierGroupCodeBox1.orgInvalidCdClear = True
        Me.SupplierGroupCodeBox1.orgLabelNm1 = Nothing
        Me.SupplierGroupCodeBox1.orgLabelNm2 = Nothing
        Me.SupplierGroupCodeBox1.orgLabelRm = Me.lblSirBnrNm1
        Me.SupplierGroupCodeBox1.orgNeedKeyDownSansyo = True
        Me.SupplierGroupCodeBox1.orgNeedValidCheck = True
        Me.SupplierGroupCodeBox1.orgNeedZaikoYou = False
        Me.SupplierGroupCodeBox1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierGroupCodeBox1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.SupplierGroupCodeBox1.Size = New System.Drawing.Size(55, 19)
        Me.SupplierGroupCodeBox1.TabIndex = 5
        Me.SupplierGroupCodeBox1.Text = "1234"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(207, 193)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 9
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 214)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        Me.txtHinBnrCd1.TabIndex = 21
        Me.txtHinBnrCd1.Text = "1234"
        '
        'lblSirskKbnNm2
        '
        Me.lblSirskKbnNm2.AutoSize = True
        Me.lblSirskKbnNm2.Location = New System.Drawing.Point(207, 36)
        Me.lblSirskKbnNm2.Name = "lblSirskKbnNm2"
        Me.lblSirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm2.TabIndex = 9
        Me.lblSirskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'SupplierBusinessCombo
        '
        Me.SupplierBusinessCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierBusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierBusinessCombo.DropDown.AllowResize = False
        Me.SupplierBusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SupplierBusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.SupplierBusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.SupplierBusinessCombo.ListHeaderPane.Visible = False
        Me.SupplierBusinessCombo.Location = New System.Drawing.Point(93, 115)
        Me.SupplierBusinessCombo.Name = "SupplierBusinessCombo"
        Me.SupplierBusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SupplierBusinessCombo.Size = New System.Drawing.Size(126, 19)
        Me.SupplierBusinessCombo.TabIndex = 11
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(99, 193)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 7
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtSirBukaCd
        '
        Me.txtSirBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirBukaCd.Format = "Aa9#"
        Me.txtSirBukaCd.HighlightText = True
        Me.txtSirBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBukaCd.Location = New System.Drawing.Point(392, 115)
        Me.txtSirBukaCd.MaxLength = 4
        Me.txtSirBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirBukaCd.Name = "txtSirBukaCd"
        Me.txtSirBukaCd.orgInvalidCdClear = True
        Me.txtSirBukaCd.orgLabelNm1 = Nothing
        Me.txtSirBukaCd.orgLabelNm2 = Nothing
        Me.txtSirBukaCd.orgLabelRm = Me.lblSirBukaRm
        Me.txtSirBukaCd.orgNeedKeyDownSansyo = True
        Me.txtSirBukaCd.orgNeedValidCheck = True
        Me.txtSirBukaCd.orgNeedZaikoYou = False
        Me.txtSirBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtSirBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBukaCd.TabIndex = 12
        Me.txtSirBukaCd.Text = "1234"
        '
        'lblSirskKbnNm1
        '
        Me.lblSirskKbnNm1.AutoSize = True
        Me.lblSirskKbnNm1.Location = New System.Drawing.Point(99, 36)
        Me.lblSirskKbnNm1.Name = "lblSirskKbnNm1"
        Me.lblSirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskKbnNm1.TabIndex = 7
        Me.lblSirskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtSirTanCd
        '
        Me.txtSirTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirTanCd.Format = "Aa9#"
        Me.txtSirTanCd.HighlightText = True
        Me.txtSirTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirTanCd.Location = New System.Drawing.Point(623, 115)
        Me.txtSirTanCd.MaxLength = 4
        Me.txtSirTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirTanCd.Name = "txtSirTanCd"
        Me.txtSirTanCd.orgInvalidCdClear = True
        Me.txtSirTanCd.orgLabelNm1 = Nothing
        Me.txtSirTanCd.orgLabelNm2 = Nothing
        Me.txtSirTanCd.orgLabelRm = Me.lblSirTanRm
        Me.txtSirTanCd.orgNeedKeyDownSansyo = True
        Me.txtSirTanCd.orgNeedValidCheck = True
        Me.txtSirTanCd.orgNeedZaikoYou = False
        Me.txtSirTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtSirTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirTanCd.TabIndex = 13
        Me.txtSirTanCd.Text = "1234"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(318, 115)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(77, 19)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "部課"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(16, 93)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 19)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "仕入先締日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(545, 115)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(77, 19)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "担当者"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(16, 33)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "仕入先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(16, 115)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(77, 19)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "事業所"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(16, 55)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(77, 19)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "仕入先分類"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(16, 214)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 19)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "商品分類"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(16, 190)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 19)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.PageSetupPanel)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(803, 273)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "帳票設定"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'PageSetupPanel
        '
        Me.PageSetupPanel.Controls.Add(Me.Label53)
        Me.PageSetupPanel.Controls.Add(Me.Label60)
        Me.PageSetupPanel.Controls.Add(Me.txtDataStartLine)
        Me.PageSetupPanel.Controls.Add(Me.txtPageRowCount)
        Me.PageSetupPanel.Controls.Add(Me.Label61)
        Me.PageSetupPanel.Controls.Add(Me.Label62)
        Me.PageSetupPanel.Controls.Add(Me.txtDesignSheetNm)
        Me.PageSetupPanel.Controls.Add(Me.btnShowDesignXls)
        Me.PageSetupPanel.Controls.Add(Me.Label51)
        Me.PageSetupPanel.Controls.Add(Me.Label46)
        Me.PageSetupPanel.Controls.Add(Me.chkKaiPage)
        Me.PageSetupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageSetupPanel.Location = New System.Drawing.Point(3, 3)
        Me.PageSetupPanel.Name = "PageSetupPanel"
        Me.PageSetupPanel.Size = New System.Drawing.Size(797, 267)
        Me.PageSetupPanel.TabIndex = 1
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(220, 97)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(63, 13)
        Me.Label53.TabIndex = 35
        Me.Label53.Text = "行目から"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(220, 75)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(21, 13)
        Me.Label60.TabIndex = 36
        Me.Label60.Text = "行"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDataStartLine
        '
        Me.txtDataStartLine.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDataStartLine.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDataStartLine.DropDown.AllowDrop = False
        Me.txtDataStartLine.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDataStartLine.HighlightText = True
        Me.txtDataStartLine.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDataStartLine.Location = New System.Drawing.Point(151, 94)
        Me.txtDataStartLine.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtDataStartLine.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDataStartLine.Name = "txtDataStartLine"
        Me.txtDataStartLine.orgDisableArrowKeys = False
        Me.txtDataStartLine.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtDataStartLine.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtDataStartLine.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtDataStartLine.Size = New System.Drawing.Size(63, 19)
        Me.txtDataStartLine.Spin.AllowSpin = False
        Me.txtDataStartLine.Spin.SpinOnKeys = False
        Me.txtDataStartLine.Spin.SpinOnWheel = False
        Me.txtDataStartLine.Spin.Wrap = False
        Me.txtDataStartLine.TabIndex = 4
        Me.txtDataStartLine.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPageRowCount
        '
        Me.txtPageRowCount.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPageRowCount.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtPageRowCount.DropDown.AllowDrop = False
        Me.txtPageRowCount.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPageRowCount.HighlightText = True
        Me.txtPageRowCount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPageRowCount.Location = New System.Drawing.Point(151, 72)
        Me.txtPageRowCount.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtPageRowCount.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageRowCount.Name = "txtPageRowCount"
        Me.txtPageRowCount.orgDisableArrowKeys = False
        Me.txtPageRowCount.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtPageRowCount.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtPageRowCount.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtPageRowCount.Size = New System.Drawing.Size(63, 19)
        Me.txtPageRowCount.Spin.AllowSpin = False
        Me.txtPageRowCount.Spin.SpinOnKeys = False
        Me.txtPageRowCount.Spin.SpinOnWheel = False
        Me.txtPageRowCount.Spin.Wrap = False
        Me.txtPageRowCount.TabIndex = 3
        Me.txtPageRowCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label61.Location = New System.Drawing.Point(15, 94)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(135, 19)
        Me.Label61.TabIndex = 33
        Me.Label61.Text = "データ開始行"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(15, 72)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(135, 19)
        Me.Label62.TabIndex = 34
        Me.Label62.Text = "１ﾍﾟｰｼﾞ行数"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignSheetNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDesignSheetNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDesignSheetNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDesignSheetNm.HighlightText = True
        Me.txtDesignSheetNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(151, 33)
        Me.txtDesignSheetNm.MaxLength = 30
        Me.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDesignSheetNm.Name = "txtDesignSheetNm"
        Me.txtDesignSheetNm.Size = New System.Drawing.Size(224, 19)
        Me.txtDesignSheetNm.TabIndex = 1
        Me.txtDesignSheetNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnShowDesignXls
        '
        Me.btnShowDesignXls.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowDesignXls.ForeColor = System.Drawing.Color.White
        Me.btnShowDesignXls.Location = New System.Drawing.Point(381, 30)
        Me.btnShowDesignXls.Name = "btnShowDesignXls"
        Me.btnShowDesignXls.Size = New System.Drawing.Size(205, 25)
        Me.btnShowDesignXls.TabIndex = 2
        Me.btnShowDesignXls.Text = "デザインファイルを表示(&H)"
        Me.btnShowDesignXls.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Location = New System.Drawing.Point(15, 33)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(135, 19)
        Me.Label51.TabIndex = 28
        Me.Label51.Text = "デザインシート名"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(15, 11)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(77, 19)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "改ページ"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.Location = New System.Drawing.Point(98, 13)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(222, 17)
        Me.chkKaiPage.TabIndex = 0
        Me.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする"
        Me.chkKaiPage.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(27, 364)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "プリンタ"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(715, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(615, 360)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboPrinter.BackColor = System.Drawing.Color.White
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ForeColor = System.Drawing.Color.Black
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(105, 364)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(482, 19)
        Me.cboPrinter.TabIndex = 10
        '
        'PurchaseDetailForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(828, 396)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboPrinter)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.menuKoumoku)
        Me.Controls.Add(Me.Label21)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PurchaseDetailForm2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "仕入明細表　詳細設定"
        Me.menuKoumoku.ResumeLayout(False)
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlTab1.ResumeLayout(False)
        Me.pnlTab1.PerformLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.pnlTab2.ResumeLayout(False)
        Me.pnlTab2.PerformLayout()
        Me.pnlKoumokuGoukei.ResumeLayout(False)
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.pnlTab3.ResumeLayout(False)
        Me.pnlTab3.PerformLayout()
        CType(Me.txtRateTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRateFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShipVia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        CType(Me.ChangeDateToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeDateFromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DescriptionText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChokusoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.pnlTab4.ResumeLayout(False)
        Me.pnlTab4.PerformLayout()
        CType(Me.txtGaiKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGaiTankaTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGaiTankaFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGaiKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSellByYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSellbyYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCaseSurTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIriSurTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCaseSurFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIriSurFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotRenbanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotRenbanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJurTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJurFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderNoFromText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderNoToText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTankaTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMark.ResumeLayout(False)
        Me.pnlMark.PerformLayout()
        CType(Me.SpecText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TaxTypeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemTypeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTankaFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.pnlTab5.ResumeLayout(False)
        Me.pnlTab5.PerformLayout()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirSime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierGroupCodeBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierGroupCodeBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierGroupCodeBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierGroupCodeBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierGroupCodeBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierBusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.PageSetupPanel.ResumeLayout(False)
        Me.PageSetupPanel.PerformLayout()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
