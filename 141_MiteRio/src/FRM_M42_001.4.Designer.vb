Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Panel6.Controls.Add(txtNm1)
        Panel6.Controls.Add(txtKeisyoNm)
        Panel6.Controls.Add(txtNm2)
        Panel6.Controls.Add(txtPostNo)
        Panel6.Controls.Add(Label11)
        Panel6.Controls.Add(cboJigyou)
        Panel6.Controls.Add(btnMail)
        Panel6.Controls.Add(btnUrl)
        Panel6.Controls.Add(txtBikou)
        Panel6.Controls.Add(Label43)
        Panel6.Controls.Add(Label4)
        Panel6.Controls.Add(Label42)
        Panel6.Controls.Add(Label5)
        Panel6.Controls.Add(Label6)
        Panel6.Controls.Add(Label7)
        Panel6.Controls.Add(Label9)
        Panel6.Controls.Add(Label10)
        Panel6.Controls.Add(cboKeisyoNm)
        Panel6.Controls.Add(Label22)
        Panel6.Controls.Add(Label23)
        Panel6.Controls.Add(Label27)
        Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Panel6.Location = New System.Drawing.Point(0, 0)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(734, 322)
        Panel6.TabIndex = 0
        '
        'txtBikou3
        '
        Me.txtBikou3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtBikou3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtBikou3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou3.DropDown.AllowDrop = False
        Me.txtBikou3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou3.HighlightText = True
        Me.txtBikou3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou3.Location = New System.Drawing.Point(103, 265)
        Me.txtBikou3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou3.TabIndex = 20
        Me.txtBikou3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtBikou2
        '
        Me.txtBikou2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtBikou2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtBikou2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou2.DropDown.AllowDrop = False
        Me.txtBikou2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou2.HighlightText = True
        Me.txtBikou2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou2.Location = New System.Drawing.Point(103, 244)
        Me.txtBikou2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou2.TabIndex = 19
        Me.txtBikou2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(9, 265)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 19)
        Me.Label37.TabIndex = 235
        Me.Label37.Text = "備考3"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(9, 244)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(95, 19)
        Me.Label35.TabIndex = 234
        Me.Label35.Text = "備考2"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "名称"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEigTntCd
        '
        Me.txtEigTntCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEigTntCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtEigTntCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEigTntCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEigTntCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEigTntCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEigTntCd.Format = "Aa9#"
        Me.txtEigTntCd.HighlightText = True
        Me.txtEigTntCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEigTntCd.Location = New System.Drawing.Point(103, 54)
        Me.txtEigTntCd.MaxLength = 4
        Me.txtEigTntCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEigTntCd.Name = "txtEigTntCd"
        Me.txtEigTntCd.orgInvalidCdClear = True
        Me.txtEigTntCd.orgLabelNm1 = Nothing
        Me.txtEigTntCd.orgLabelNm2 = Nothing
        Me.txtEigTntCd.orgLabelRm = Me.lblTanRm
        Me.txtEigTntCd.orgNeedKeyDownSansyo = True
        Me.txtEigTntCd.orgNeedValidCheck = True
        Me.txtEigTntCd.orgNeedZaikoYou = False
        Me.txtEigTntCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtEigTntCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtEigTntCd.Size = New System.Drawing.Size(60, 19)
        Me.txtEigTntCd.TabIndex = 5
        Me.txtEigTntCd.Text = "1234"
        '
        'cboSiyoKbn
        '
        Me.cboSiyoKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboSiyoKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSiyoKbn.DropDown.AllowResize = False
        Me.cboSiyoKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSiyoKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSiyoKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSiyoKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSiyoKbn.ListHeaderPane.Visible = False
        Me.cboSiyoKbn.Location = New System.Drawing.Point(103, 286)
        Me.cboSiyoKbn.Name = "cboSiyoKbn"
        Me.cboSiyoKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSiyoKbn.Size = New System.Drawing.Size(98, 19)
        Me.cboSiyoKbn.TabIndex = 21
        '
        'txtTelno
        '
        Me.txtTelno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTelno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTelno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelno.DropDown.AllowDrop = False
        Me.txtTelno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTelno.HighlightText = True
        Me.txtTelno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelno.Location = New System.Drawing.Point(103, 160)
        Me.txtTelno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Size = New System.Drawing.Size(158, 19)
        Me.txtTelno.TabIndex = 14
        Me.txtTelno.Text = "12345678901234567890"
        '
        'pnlGaikoku
        '
        Me.pnlGaikoku.Controls.Add(Me.radGaikoku_No)
        Me.pnlGaikoku.Controls.Add(Me.radGaikoku_Yes)
        Me.pnlGaikoku.Location = New System.Drawing.Point(103, 76)
        Me.pnlGaikoku.Name = "pnlGaikoku"
        Me.pnlGaikoku.Size = New System.Drawing.Size(164, 19)
        Me.pnlGaikoku.TabIndex = 7
        '
        'radGaikoku_No
        '
        Me.radGaikoku_No.AutoSize = True
        Me.radGaikoku_No.BackColor = System.Drawing.Color.Transparent
        Me.radGaikoku_No.Location = New System.Drawing.Point(6, 1)
        Me.radGaikoku_No.Name = "radGaikoku_No"
        Me.radGaikoku_No.Size = New System.Drawing.Size(53, 17)
        Me.radGaikoku_No.TabIndex = 0
        Me.radGaikoku_No.TabStop = True
        Me.radGaikoku_No.Text = "国内"
        Me.radGaikoku_No.UseVisualStyleBackColor = False
        '
        'radGaikoku_Yes
        '
        Me.radGaikoku_Yes.AutoSize = True
        Me.radGaikoku_Yes.BackColor = System.Drawing.Color.Transparent
        Me.radGaikoku_Yes.Checked = True
        Me.radGaikoku_Yes.Location = New System.Drawing.Point(80, 1)
        Me.radGaikoku_Yes.Name = "radGaikoku_Yes"
        Me.radGaikoku_Yes.Size = New System.Drawing.Size(53, 17)
        Me.radGaikoku_Yes.TabIndex = 1
        Me.radGaikoku_Yes.TabStop = True
        Me.radGaikoku_Yes.Text = "海外"
        Me.radGaikoku_Yes.UseVisualStyleBackColor = False
        '
        'txtFaxno
        '
        Me.txtFaxno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFaxno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFaxno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxno.DropDown.AllowDrop = False
        Me.txtFaxno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFaxno.HighlightText = True
        Me.txtFaxno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxno.Location = New System.Drawing.Point(498, 160)
        Me.txtFaxno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFaxno.Name = "txtFaxno"
        Me.txtFaxno.Size = New System.Drawing.Size(158, 19)
        Me.txtFaxno.TabIndex = 15
        Me.txtFaxno.Text = "12345678901234567890"
        '
        'lblTukaCd_Title
        '
        Me.lblTukaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTukaCd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTukaCd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTukaCd_Title.Location = New System.Drawing.Point(402, 76)
        Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
        Me.lblTukaCd_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblTukaCd_Title.TabIndex = 232
        Me.lblTukaCd_Title.Text = "通貨"
        Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DropDown.AllowDrop = False
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(402, 118)
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr2.TabIndex = 11
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblGaikoku_Title
        '
        Me.lblGaikoku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikoku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGaikoku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGaikoku_Title.Location = New System.Drawing.Point(8, 76)
        Me.lblGaikoku_Title.Name = "lblGaikoku_Title"
        Me.lblGaikoku_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblGaikoku_Title.TabIndex = 233
        Me.lblGaikoku_Title.Text = "国内/海外"
        Me.lblGaikoku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr4
        '
        Me.txtAdr4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr4.DropDown.AllowDrop = False
        Me.txtAdr4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr4.HighlightText = True
        Me.txtAdr4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAdr4.Location = New System.Drawing.Point(402, 139)
        Me.txtAdr4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr4.Name = "txtAdr4"
        Me.txtAdr4.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr4.TabIndex = 13
        Me.txtAdr4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTukaCd
        '
        Me.txtTukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTukaCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTukaCd.Format = "Aa9#"
        Me.txtTukaCd.HighlightText = True
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.Location = New System.Drawing.Point(498, 76)
        Me.txtTukaCd.MaxLength = 3
        Me.txtTukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.orgInvalidCdClear = True
        Me.txtTukaCd.orgLabelNm1 = Nothing
        Me.txtTukaCd.orgLabelNm2 = Nothing
        Me.txtTukaCd.orgLabelRm = Nothing
        Me.txtTukaCd.orgNeedKeyDownSansyo = True
        Me.txtTukaCd.orgNeedValidCheck = True
        Me.txtTukaCd.orgNeedZaikoYou = False
        Me.txtTukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.Size = New System.Drawing.Size(60, 19)
        Me.txtTukaCd.TabIndex = 8
        Me.txtTukaCd.Text = "123"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DropDown.AllowDrop = False
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(103, 118)
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr1.TabIndex = 10
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr3
        '
        Me.txtAdr3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr3.DropDown.AllowDrop = False
        Me.txtAdr3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAdr3.HighlightText = True
        Me.txtAdr3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAdr3.Location = New System.Drawing.Point(103, 139)
        Me.txtAdr3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr3.Name = "txtAdr3"
        Me.txtAdr3.Size = New System.Drawing.Size(297, 19)
        Me.txtAdr3.TabIndex = 12
        Me.txtAdr3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKm
        '
        Me.txtKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKm.DropDown.AllowDrop = False
        Me.txtKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKm.HighlightText = True
        Me.txtKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKm.Location = New System.Drawing.Point(499, 32)
        Me.txtKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(231, 19)
        Me.txtKm.TabIndex = 4
        Me.txtKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        '
        'txtMail
        '
        Me.txtMail.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMail.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMail.DropDown.AllowDrop = False
        Me.txtMail.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMail.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMail.HighlightText = True
        Me.txtMail.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMail.Location = New System.Drawing.Point(103, 181)
        Me.txtMail.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(364, 19)
        Me.txtMail.TabIndex = 16
        Me.txtMail.Text = "11111222223333344444555556666677777888889999900000"
        '
        'txtUrl
        '
        Me.txtUrl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtUrl.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtUrl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUrl.DropDown.AllowDrop = False
        Me.txtUrl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUrl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUrl.HighlightText = True
        Me.txtUrl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUrl.Location = New System.Drawing.Point(103, 202)
        Me.txtUrl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(364, 19)
        Me.txtUrl.TabIndex = 17
        Me.txtUrl.Text = "11111222223333344444555556666677777888889999900000"
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtRm.HighlightText = True
        Me.txtRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRm.Location = New System.Drawing.Point(104, 32)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(158, 19)
        Me.txtRm.TabIndex = 3
        Me.txtRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(402, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 19)
        Me.Label14.TabIndex = 87
        Me.Label14.Text = "事業所"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNm1
        '
        Me.txtNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm1.DropDown.AllowDrop = False
        Me.txtNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm1.HighlightText = True
        Me.txtNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm1.Location = New System.Drawing.Point(104, 11)
        Me.txtNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Size = New System.Drawing.Size(297, 19)
        Me.txtNm1.TabIndex = 0
        Me.txtNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKeisyoNm
        '
        Me.txtKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKeisyoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKeisyoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKeisyoNm.HighlightText = True
        Me.txtKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKeisyoNm.Location = New System.Drawing.Point(545, 181)
        Me.txtKeisyoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.txtKeisyoNm.Size = New System.Drawing.Size(143, 33)
        Me.txtKeisyoNm.TabIndex = 2
        Me.txtKeisyoNm.Text = "敬称　長さ検証用非表示"
        Me.txtKeisyoNm.Visible = False
        '
        'txtNm2
        '
        Me.txtNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm2.DropDown.AllowDrop = False
        Me.txtNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm2.HighlightText = True
        Me.txtNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm2.Location = New System.Drawing.Point(403, 11)
        Me.txtNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Size = New System.Drawing.Size(297, 19)
        Me.txtNm2.TabIndex = 1
        Me.txtNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DropDown.AllowDrop = False
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(103, 97)
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(76, 19)
        Me.txtPostNo.TabIndex = 9
        Me.txtPostNo.Text = "123-4567"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 19)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "営業担当者"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(498, 54)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(120, 19)
        Me.cboJigyou.TabIndex = 6
        '
        'btnMail
        '
        Me.btnMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMail.ForeColor = System.Drawing.Color.White
        Me.btnMail.Location = New System.Drawing.Point(472, 179)
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Size = New System.Drawing.Size(44, 21)
        Me.btnMail.TabIndex = 61
        Me.btnMail.TabStop = False
        Me.btnMail.Text = "..."
        Me.btnMail.UseVisualStyleBackColor = False
        '
        'btnUrl
        '
        Me.btnUrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUrl.ForeColor = System.Drawing.Color.White
        Me.btnUrl.Location = New System.Drawing.Point(472, 202)
        Me.btnUrl.Name = "btnUrl"
        Me.btnUrl.Size = New System.Drawing.Size(44, 21)
        Me.btnUrl.TabIndex = 61
        Me.btnUrl.TabStop = False
        Me.btnUrl.Text = "..."
        Me.btnUrl.UseVisualStyleBackColor = False
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DropDown.AllowDrop = False
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(103, 223)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou.TabIndex = 18
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(9, 32)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(95, 19)
        Me.Label43.TabIndex = 81
        Me.Label43.Text = "略名"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(403, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 19)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(711, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 19)
        Me.Label42.TabIndex = 82
        Me.Label42.Text = "敬称"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 19)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "郵便番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 19)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "住所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 19)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "電話番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(402, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 19)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "FAX"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(9, 181)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 19)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "メール"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKeisyoNm
        '
        Me.cboKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKeisyoNm.DropDown.AllowResize = False
        Me.cboKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKeisyoNm.HighlightText = True
        Me.cboKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboKeisyoNm.ListHeaderPane.Visible = False
        Me.cboKeisyoNm.Location = New System.Drawing.Point(751, 11)
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboKeisyoNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKeisyoNm.Size = New System.Drawing.Size(50, 19)
        Me.cboKeisyoNm.TabIndex = 2
        Me.cboKeisyoNm.Text = "ＫＫ"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(9, 202)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 19)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "URL"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(9, 223)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 19)
        Me.Label23.TabIndex = 87
        Me.Label23.Text = "備考"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(9, 286)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 19)
        Me.Label27.TabIndex = 87
        Me.Label27.Text = "使用区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(837, 35)
        Me.Panel2.TabIndex = 54
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(10, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 17)
        Me.lblMode.TabIndex = 51
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "コード"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(290, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(385, 13)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "登録済みの仕入先コードを指定すると修正モードになります"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(130, 8)
        Me.txtCd.MaxLength = 14
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Me.lblTanRm
        Me.txtCd.orgNeedKeyDownSansyo = True
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgNeedZaikoYou = False
        Me.txtCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtCd.Size = New System.Drawing.Size(129, 19)
        Me.txtCd.TabIndex = 0
        Me.txtCd.Text = "1234567"
        '
        'SpinButton1
        '
        Me.SpinButton1.Name = "SpinButton1"
        '
        'SpinButton2
        '
        Me.SpinButton2.Name = "SpinButton2"
        '
        'lblSetumei
        '
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.Panel3)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 170)
        Me.pnlItiranHead.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblCurrentName)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 148)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(894, 22)
        Me.Panel3.TabIndex = 83
        '
        'lblCurrentName
        '
        Me.lblCurrentName.AutoSize = True
        Me.lblCurrentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentName.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentName.Location = New System.Drawing.Point(6, 2)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(267, 16)
        Me.lblCurrentName.TabIndex = 73
        Me.lblCurrentName.Text = "1234567 仕入先名１、仕入先名２"
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(894, 148)
        Me.pnlItiranJoken.TabIndex = 84
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenSyosai.ForeColor = System.Drawing.Color.White
        Me.btnJokenSyosai.Location = New System.Drawing.Point(12, 43)
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Size = New System.Drawing.Size(99, 23)
        Me.btnJokenSyosai.TabIndex = 6
        Me.btnJokenSyosai.Text = "詳細条件(&S)"
        Me.btnJokenSyosai.UseVisualStyleBackColor = False
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSimebi)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.Panel1)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd5)
        Me.grpJokenSyosai.Controls.Add(Me.Label72)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSihskCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTikuCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd4)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd3)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd2)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd1)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr5)
        Me.grpJokenSyosai.Controls.Add(Me.Label26)
        Me.grpJokenSyosai.Controls.Add(Me.Label70)
        Me.grpJokenSyosai.Controls.Add(Me.Label69)
        Me.grpJokenSyosai.Controls.Add(Me.Label68)
        Me.grpJokenSyosai.Controls.Add(Me.Label67)
        Me.grpJokenSyosai.Controls.Add(Me.Label62)
        Me.grpJokenSyosai.Controls.Add(Me.Label63)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr4)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr3)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr2)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr1)
        Me.grpJokenSyosai.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpJokenSyosai.Location = New System.Drawing.Point(0, 49)
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Size = New System.Drawing.Size(894, 99)
        Me.grpJokenSyosai.TabIndex = 82
        Me.grpJokenSyosai.TabStop = False
        '
        'txtFindAdr
        '
        Me.txtFindAdr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFindAdr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFindAdr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindAdr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindAdr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindAdr.HighlightText = True
        Me.txtFindAdr.Location = New System.Drawing.Point(402, 69)
        Me.txtFindAdr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.GcShortcut1.SetShortcuts(Me.txtFindAdr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFindAdr}, New String() {"ShortcutClear"}))
        Me.txtFindAdr.Size = New System.Drawing.Size(146, 19)
        Me.txtFindAdr.TabIndex = 5
        '
        'txtFindSimebi
        '
        Me.txtFindSimebi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFindSimebi.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFindSimebi.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindSimebi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSimebi.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSimebi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindSimebi.Format = "9"
        Me.txtFindSimebi.HighlightText = True
        Me.txtFindSimebi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSimebi.Location = New System.Drawing.Point(487, 49)
        Me.txtFindSimebi.MaxLength = 2
        Me.txtFindSimebi.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindSimebi.Name = "txtFindSimebi"
        Me.GcShortcut1.SetShortcuts(Me.txtFindSimebi, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtFindSimebi}, New String() {"ShortcutClear"}))
        Me.txtFindSimebi.Size = New System.Drawing.Size(48, 19)
        Me.txtFindSimebi.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.chkFindTaxProcNasi)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcIkkatu)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcUti)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcSoto)
        Me.Panel5.Location = New System.Drawing.Point(98, 49)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(330, 19)
        Me.Panel5.TabIndex = 1
        '
        'chkFindTaxProcNasi
        '
        Me.chkFindTaxProcNasi.AutoSize = True
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(216, 2)
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(96, 17)
        Me.chkFindTaxProcNasi.TabIndex = 3
        Me.chkFindTaxProcNasi.Text = "税計算なし"
        Me.chkFindTaxProcNasi.UseVisualStyleBackColor = True
        '
        'chkFindTaxProcIkkatu
        '
        Me.chkFindTaxProcIkkatu.AutoSize = True
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(142, 2)
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(68, 17)
        Me.chkFindTaxProcIkkatu.TabIndex = 2
        Me.chkFindTaxProcIkkatu.Text = "支払時"
        Me.chkFindTaxProcIkkatu.UseVisualStyleBackColor = True
        '
        'chkFindTaxProcUti
        '
        Me.chkFindTaxProcUti.AutoSize = True
        Me.chkFindTaxProcUti.Location = New System.Drawing.Point(71, 2)
        Me.chkFindTaxProcUti.Name = "chkFindTaxProcUti"
        Me.chkFindTaxProcUti.Size = New System.Drawing.Size(68, 17)
        Me.chkFindTaxProcUti.TabIndex = 1
        Me.chkFindTaxProcUti.Text = "伝内税"
        Me.chkFindTaxProcUti.UseVisualStyleBackColor = True
        '
        'chkFindTaxProcSoto
        '
        Me.chkFindTaxProcSoto.AutoSize = True
        Me.chkFindTaxProcSoto.Location = New System.Drawing.Point(5, 2)
        Me.chkFindTaxProcSoto.Name = "chkFindTaxProcSoto"
        Me.chkFindTaxProcSoto.Size = New System.Drawing.Size(68, 17)
        Me.chkFindTaxProcSoto.TabIndex = 0
        Me.chkFindTaxProcSoto.Text = "伝外税"
        Me.chkFindTaxProcSoto.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkFindSimeTudo)
        Me.Panel4.Controls.Add(Me.chkFindSimeSyu)
        Me.Panel4.Controls.Add(Me.chkFindSimeTuki)
        Me.Panel4.Location = New System.Drawing.Point(98, 29)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(230, 19)
        Me.Panel4.TabIndex = 0
        '
        'chkFindSimeTudo
        '
        Me.chkFindSimeTudo.AutoSize = True
        Me.chkFindSimeTudo.Location = New System.Drawing.Point(142, 2)
        Me.chkFindSimeTudo.Name = "chkFindSimeTudo"
        Me.chkFindSimeTudo.Size = New System.Drawing.Size(82, 17)
        Me.chkFindSimeTudo.TabIndex = 2
        Me.chkFindSimeTudo.Text = "都度支払"
        Me.chkFindSimeTudo.UseVisualStyleBackColor = True
        '
        'chkFindSimeSyu
        '
        Me.chkFindSimeSyu.AutoSize = True
        Me.chkFindSimeSyu.Location = New System.Drawing.Point(71, 2)
        Me.chkFindSimeSyu.Name = "chkFindSimeSyu"
        Me.chkFindSimeSyu.Size = New System.Drawing.Size(54, 17)
        Me.chkFindSimeSyu.TabIndex = 1
        Me.chkFindSimeSyu.Text = "週締"
        Me.chkFindSimeSyu.UseVisualStyleBackColor = True
        '
        'chkFindSimeTuki
        '
        Me.chkFindSimeTuki.AutoSize = True
        Me.chkFindSimeTuki.Location = New System.Drawing.Point(5, 2)
        Me.chkFindSimeTuki.Name = "chkFindSimeTuki"
        Me.chkFindSimeTuki.Size = New System.Drawing.Size(54, 17)
        Me.chkFindSimeTuki.TabIndex = 0
        Me.chkFindSimeTuki.Text = "月締"
        Me.chkFindSimeTuki.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkFindGakikokuSoto)
        Me.Panel1.Controls.Add(Me.chkFindGakikokuUti)
        Me.Panel1.Location = New System.Drawing.Point(211, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(167, 19)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Visible = False
        '
        'chkFindGakikokuSoto
        '
        Me.chkFindGakikokuSoto.AutoSize = True
        Me.chkFindGakikokuSoto.Location = New System.Drawing.Point(71, 2)
        Me.chkFindGakikokuSoto.Name = "chkFindGakikokuSoto"
        Me.chkFindGakikokuSoto.Size = New System.Drawing.Size(54, 17)
        Me.chkFindGakikokuSoto.TabIndex = 1
        Me.chkFindGakikokuSoto.Text = "海外"
        Me.chkFindGakikokuSoto.UseVisualStyleBackColor = True
        '
        'chkFindGakikokuUti
        '
        Me.chkFindGakikokuUti.AutoSize = True
        Me.chkFindGakikokuUti.Location = New System.Drawing.Point(5, 2)
        Me.chkFindGakikokuUti.Name = "chkFindGakikokuUti"
        Me.chkFindGakikokuUti.Size = New System.Drawing.Size(54, 17)
        Me.chkFindGakikokuUti.TabIndex = 0
        Me.chkFindGakikokuUti.Text = "国内"
        Me.chkFindGakikokuUti.UseVisualStyleBackColor = True
        '
        'txtFindSirskBnrCd5
        '
        Me.txtFindSirskBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFindSirskBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFindSirskBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindSirskBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindSirskBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindSirskBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFindSirskBnrCd5.Format = "Aa9#"
        Me.txtFindSirskBnrCd5.HighlightText = True
        Me.txtFindSirskBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindSirskBnrCd5.Location = New System.Drawing.Point(836, 49)
        Me.txtFindSirskBnrCd5.MaxLength = 4
        Me.txtFindSirskBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFindSirskBnrCd5.Name = "txtFindSirskBnrCd5"
        Me.txtFindSirskBnrCd5.orgInvalidCdClear = True
        Me.txtFindSirskBnrCd5.orgLabelNm1 = Nothing
        Me.txtFindSirskBnrCd5.orgLabelNm2 = Nothing
        Me.txtFindSirskBnrCd5.orgLabelRm = Nothing
        Me.txtFindSirskBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtFindSirskBnrCd5.orgNeedValidCheck = False
        Me.txtFindSirskBnrCd5.orgNeedZaikoYou = False
        Me.txtFindSirskBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindSirskBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.txtFindSirskBnrCd5.Size = New System.Drawing.Size(53, 19)
    End Sub


End Class
