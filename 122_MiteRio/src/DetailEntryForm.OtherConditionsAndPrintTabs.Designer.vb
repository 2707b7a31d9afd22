Partial Class DetailEntryForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd5)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd4)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd3)
        Me.pnlTab3.Controls.Add(Me.txtSirBnrCd2)
        Me.pnlTab3.Controls.Add(Me.SupplierBrandCodeBox1)
        Me.pnlTab3.Controls.Add(Me.ItemClassNameLabel2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab3.Controls.Add(Me.SupplierClassNameLabel2)
        Me.pnlTab3.Controls.Add(Me.SupplierBusinessComboBox)
        Me.pnlTab3.Controls.Add(Me.ItemClassNameLabel1)
        Me.pnlTab3.Controls.Add(Me.txtSirBukaCd)
        Me.pnlTab3.Controls.Add(Me.SupplierClassNameLabel1)
        Me.pnlTab3.Controls.Add(Me.txtSirTanCd)
        Me.pnlTab3.Controls.Add(Me.Label43)
        Me.pnlTab3.Controls.Add(Me.Label38)
        Me.pnlTab3.Controls.Add(Me.Label44)
        Me.pnlTab3.Controls.Add(Me.Label39)
        Me.pnlTab3.Controls.Add(Me.Label45)
        Me.pnlTab3.Controls.Add(Me.Label40)
        Me.pnlTab3.Controls.Add(Me.Label42)
        Me.pnlTab3.Controls.Add(Me.Label41)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(0, 0)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(803, 273)
        Me.pnlTab3.TabIndex = 19
        '
        'lblGaikokuFl_Title
        '
        Me.lblGaikokuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikokuFl_Title.Location = New System.Drawing.Point(16, 140)
        Me.lblGaikokuFl_Title.Name = "lblGaikokuFl_Title"
        Me.lblGaikokuFl_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaikokuFl_Title.TabIndex = 64
        Me.lblGaikokuFl_Title.Text = "国内/海外"
        Me.lblGaikokuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGaikoku_Soto
        '
        Me.chkGaikoku_Soto.AutoSize = True
        Me.chkGaikoku_Soto.Checked = True
        Me.chkGaikoku_Soto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Soto.Location = New System.Drawing.Point(157, 142)
        Me.chkGaikoku_Soto.Name = "chkGaikoku_Soto"
        Me.chkGaikoku_Soto.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Soto.TabIndex = 15
        Me.chkGaikoku_Soto.Text = "海外"
        Me.chkGaikoku_Soto.UseVisualStyleBackColor = True
        '
        'chkGaikoku_Uti
        '
        Me.chkGaikoku_Uti.AutoSize = True
        Me.chkGaikoku_Uti.Checked = True
        Me.chkGaikoku_Uti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Uti.Location = New System.Drawing.Point(97, 142)
        Me.chkGaikoku_Uti.Name = "chkGaikoku_Uti"
        Me.chkGaikoku_Uti.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Uti.TabIndex = 14
        Me.chkGaikoku_Uti.Text = "国内"
        Me.chkGaikoku_Uti.UseVisualStyleBackColor = True
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(609, 245)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 25
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'ItemBrandNameLabel3
        '
        Me.ItemBrandNameLabel3.AutoSize = True
        Me.ItemBrandNameLabel3.Location = New System.Drawing.Point(609, 225)
        Me.ItemBrandNameLabel3.Name = "ItemBrandNameLabel3"
        Me.ItemBrandNameLabel3.Size = New System.Drawing.Size(147, 13)
        Me.ItemBrandNameLabel3.TabIndex = 25
        Me.ItemBrandNameLabel3.Text = "商品分類名１２３４５"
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
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(548, 242)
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
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(548, 222)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.ItemBrandNameLabel3
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 23
        Me.txtHinBnrCd3.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(381, 245)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 24
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'ItemBrandNameLabel2
        '
        Me.ItemBrandNameLabel2.AutoSize = True
        Me.ItemBrandNameLabel2.Location = New System.Drawing.Point(381, 225)
        Me.ItemBrandNameLabel2.Name = "ItemBrandNameLabel2"
        Me.ItemBrandNameLabel2.Size = New System.Drawing.Size(147, 13)
        Me.ItemBrandNameLabel2.TabIndex = 24
        Me.ItemBrandNameLabel2.Text = "商品分類名１２３４５"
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
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(321, 242)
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
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(321, 222)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.ItemBrandNameLabel2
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
        Me.Label75.Location = New System.Drawing.Point(12, 181)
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
        Me.lblSirTanRm.Location = New System.Drawing.Point(684, 121)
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
        Me.lblSirBukaRm.Location = New System.Drawing.Point(454, 121)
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
        Me.txtSirSime.Location = New System.Drawing.Point(93, 96)
        Me.txtSirSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirSime.Name = "txtSirSime"
        Me.txtSirSime.Size = New System.Drawing.Size(28, 19)
        Me.txtSirSime.TabIndex = 10
        Me.txtSirSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(125, 99)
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
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 198)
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
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(154, 245)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm4.TabIndex = 12
        Me.lblHinBnrNm4.Text = "商品分類名１２３４５"
        '
        'ItemBrandNameLabel1
        '
        Me.ItemBrandNameLabel1.AutoSize = True
        Me.ItemBrandNameLabel1.Location = New System.Drawing.Point(154, 225)
        Me.ItemBrandNameLabel1.Name = "ItemBrandNameLabel1"
        Me.ItemBrandNameLabel1.Size = New System.Drawing.Size(147, 13)
        Me.ItemBrandNameLabel1.TabIndex = 12
        Me.ItemBrandNameLabel1.Text = "商品分類名１２３４５"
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
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 198)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 17
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(381, 77)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(147, 13)
        Me.Label52.TabIndex = 12
        Me.Label52.Text = "分類名ＫＱ６７８９０"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(154, 77)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(147, 13)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "分類名ＫＱ６７８９０"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(609, 58)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(147, 13)
        Me.Label47.TabIndex = 12
        Me.Label47.Text = "分類名ＫＱ６７８９０"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(381, 58)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(147, 13)
        Me.Label30.TabIndex = 12
        Me.Label30.Text = "分類名ＫＱ６７８９０"
        '
        'SupplierBrandNameLabel
        '
        Me.SupplierBrandNameLabel.AutoSize = True
        Me.SupplierBrandNameLabel.Location = New System.Drawing.Point(154, 58)
        Me.SupplierBrandNameLabel.Name = "SupplierBrandNameLabel"
        Me.SupplierBrandNameLabel.Size = New System.Drawing.Size(147, 13)
        Me.SupplierBrandNameLabel.TabIndex = 12
        Me.SupplierBrandNameLabel.Text = "分類名ＫＱ６７８９０"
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
        'ItemClassNameLabel5
        '
        Me.ItemClassNameLabel5.AutoSize = True
        Me.ItemClassNameLabel5.Location = New System.Drawing.Point(559, 201)
        Me.ItemClassNameLabel5.Name = "ItemClassNameLabel5"
        Me.ItemClassNameLabel5.Size = New System.Drawing.Size(77, 13)
        Me.ItemClassNameLabel5.TabIndex = 9
        Me.ItemClassNameLabel5.Text = "ＫＫＫＫＱ"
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
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 198)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 18
        '
        'SupplierClassNameLabel5
        '
        Me.SupplierClassNameLabel5.AutoSize = True
        Me.SupplierClassNameLabel5.Location = New System.Drawing.Point(559, 36)
        Me.SupplierClassNameLabel5.Name = "SupplierClassNameLabel5"
        Me.SupplierClassNameLabel5.Size = New System.Drawing.Size(77, 13)
        Me.SupplierClassNameLabel5.TabIndex = 9
        Me.SupplierClassNameLabel5.Text = "ＫＫＫＫＱ"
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
        'ItemClassNameLabel4
        '
        Me.ItemClassNameLabel4.AutoSize = True
        Me.ItemClassNameLabel4.Location = New System.Drawing.Point(437, 201)
        Me.ItemClassNameLabel4.Name = "ItemClassNameLabel4"
        Me.ItemClassNameLabel4.Size = New System.Drawing.Size(77, 13)
        Me.ItemClassNameLabel4.TabIndex = 9
        Me.ItemClassNameLabel4.Text = "ＫＫＫＫＱ"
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
        Me.txtHinKbn4.Location = New System.Drawing.Point(520, 198)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 19
        '
        'SupplierClassNameLabel4
        '
        Me.SupplierClassNameLabel4.AutoSize = True
        Me.SupplierClassNameLabel4.Location = New System.Drawing.Point(437, 36)
        Me.SupplierClassNameLabel4.Name = "SupplierClassNameLabel4"
        Me.SupplierClassNameLabel4.Size = New System.Drawing.Size(77, 13)
        Me.SupplierClassNameLabel4.TabIndex = 9
        Me.SupplierClassNameLabel4.Text = "ＫＫＫＫＱ"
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
        'ItemClassNameLabel3
        '
        Me.ItemClassNameLabel3.AutoSize = True
        Me.ItemClassNameLabel3.Location = New System.Drawing.Point(322, 201)
        Me.ItemClassNameLabel3.Name = "ItemClassNameLabel3"
        Me.ItemClassNameLabel3.Size = New System.Drawing.Size(77, 13)
        Me.ItemClassNameLabel3.TabIndex = 9
        Me.ItemClassNameLabel3.Text = "ＫＫＫＫＱ"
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
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(642, 198)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 20
        '
        'SupplierClassNameLabel3
        '
        Me.SupplierClassNameLabel3.AutoSize = True
        Me.SupplierClassNameLabel3.Location = New System.Drawing.Point(322, 36)
        Me.SupplierClassNameLabel3.Name = "SupplierClassNameLabel3"
        Me.SupplierClassNameLabel3.Size = New System.Drawing.Size(77, 13)
        Me.SupplierClassNameLabel3.TabIndex = 9
        Me.SupplierClassNameLabel3.Text = "ＫＫＫＫＱ"
        '
        'txtSirBnrCd5
        '
        Me.txtSirBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd5.Format = "Aa9#"
        Me.txtSirBnrCd5.HighlightText = True
        Me.txtSirBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd5.Location = New System.Drawing.Point(321, 74)
        Me.txtSirBnrCd5.MaxLength = 4
        Me.txtSirBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd5.Name = "txtSirBnrCd5"
        Me.txtSirBnrCd5.orgInvalidCdClear = True
        Me.txtSirBnrCd5.orgLabelNm1 = Nothing
        Me.txtSirBnrCd5.orgLabelNm2 = Nothing
        Me.txtSirBnrCd5.orgLabelRm = Me.Label52
        Me.txtSirBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd5.orgNeedValidCheck = True
        Me.txtSirBnrCd5.orgNeedZaikoYou = False
        Me.txtSirBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr5
        Me.txtSirBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd5.TabIndex = 9
        Me.txtSirBnrCd5.Text = "1234"
        '
        'txtSirBnrCd4
        '
        Me.txtSirBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd4.Format = "Aa9#"
        Me.txtSirBnrCd4.HighlightText = True
        Me.txtSirBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd4.Location = New System.Drawing.Point(93, 74)
        Me.txtSirBnrCd4.MaxLength = 4
        Me.txtSirBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd4.Name = "txtSirBnrCd4"
        Me.txtSirBnrCd4.orgInvalidCdClear = True
        Me.txtSirBnrCd4.orgLabelNm1 = Nothing
        Me.txtSirBnrCd4.orgLabelNm2 = Nothing
        Me.txtSirBnrCd4.orgLabelRm = Me.Label48
        Me.txtSirBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd4.orgNeedValidCheck = True
        Me.txtSirBnrCd4.orgNeedZaikoYou = False
        Me.txtSirBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr4
        Me.txtSirBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd4.TabIndex = 8
        Me.txtSirBnrCd4.Text = "1234"
        '
        'txtSirBnrCd3
        '
        Me.txtSirBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd3.Format = "Aa9#"
        Me.txtSirBnrCd3.HighlightText = True
        Me.txtSirBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd3.Location = New System.Drawing.Point(548, 55)
        Me.txtSirBnrCd3.MaxLength = 4
        Me.txtSirBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd3.Name = "txtSirBnrCd3"
        Me.txtSirBnrCd3.orgInvalidCdClear = True
        Me.txtSirBnrCd3.orgLabelNm1 = Nothing
        Me.txtSirBnrCd3.orgLabelNm2 = Nothing
        Me.txtSirBnrCd3.orgLabelRm = Me.Label47
        Me.txtSirBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd3.orgNeedValidCheck = True
        Me.txtSirBnrCd3.orgNeedZaikoYou = False
        Me.txtSirBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr3
        Me.txtSirBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd3.TabIndex = 7
        Me.txtSirBnrCd3.Text = "1234"
        '
        'txtSirBnrCd2
        '
        Me.txtSirBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBnrCd2.Format = "Aa9#"
        Me.txtSirBnrCd2.HighlightText = True
        Me.txtSirBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBnrCd2.Location = New System.Drawing.Point(321, 55)
        Me.txtSirBnrCd2.MaxLength = 4
        Me.txtSirBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBnrCd2.Name = "txtSirBnrCd2"
        Me.txtSirBnrCd2.orgInvalidCdClear = True
        Me.txtSirBnrCd2.orgLabelNm1 = Nothing
        Me.txtSirBnrCd2.orgLabelNm2 = Nothing
        Me.txtSirBnrCd2.orgLabelRm = Me.Label30
        Me.txtSirBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtSirBnrCd2.orgNeedValidCheck = True
        Me.txtSirBnrCd2.orgNeedZaikoYou = False
        Me.txtSirBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr2
        Me.txtSirBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBnrCd2.TabIndex = 6
        Me.txtSirBnrCd2.Text = "1234"
        '
        'SupplierBrandCodeBox1
        '
        Me.SupplierBrandCodeBox1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierBrandCodeBox1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.SupplierBrandCodeBox1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.SupplierBrandCodeBox1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierBrandCodeBox1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.SupplierBrandCodeBox1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.SupplierBrandCodeBox1.Format = "Aa9#"
        Me.SupplierBrandCodeBox1.HighlightText = True
        Me.SupplierBrandCodeBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SupplierBrandCodeBox1.Location = New System.Drawing.Point(93, 55)
        Me.SupplierBrandCodeBox1.MaxLength = 4
        Me.SupplierBrandCodeBox1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.SupplierBrandCodeBox1.Name = "SupplierBrandCodeBox1"
        Me.SupplierBrandCodeBox1.orgInvalidCdClear = True
        Me.SupplierBrandCodeBox1.orgLabelNm1 = Nothing
        Me.SupplierBrandCodeBox1.orgLabelNm2 = Nothing
        Me.SupplierBrandCodeBox1.orgLabelRm = Me.SupplierBrandNameLabel
        Me.SupplierBrandCodeBox1.orgNeedKeyDownSansyo = True
        Me.SupplierBrandCodeBox1.orgNeedValidCheck = True
        Me.SupplierBrandCodeBox1.orgNeedZaikoYou = False
        Me.SupplierBrandCodeBox1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.SupplierBrandCodeBox1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr1
        Me.SupplierBrandCodeBox1.Size = New System.Drawing.Size(55, 19)
        Me.SupplierBrandCodeBox1.TabIndex = 5
        Me.SupplierBrandCodeBox1.Text = "1234"
        '
        'ItemClassNameLabel2
        '
        Me.ItemClassNameLabel2.AutoSize = True
        Me.ItemClassNameLabel2.Location = New System.Drawing.Point(207, 201)
        Me.ItemClassNameLabel2.Name = "ItemClassNameLabel2"
        Me.ItemClassNameLabel2.Size = New System.Drawing.Size(77, 13)
        Me.ItemClassNameLabel2.TabIndex = 9
        Me.ItemClassNameLabel2.Text = "ＫＫＫＫＱ"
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
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(93, 242)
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
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 222)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.ItemBrandNameLabel1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 21
        Me.txtHinBnrCd1.Text = "1234"
        '
        'SupplierClassNameLabel2
        '
        Me.SupplierClassNameLabel2.AutoSize = True
        Me.SupplierClassNameLabel2.Location = New System.Drawing.Point(207, 36)
        Me.SupplierClassNameLabel2.Name = "SupplierClassNameLabel2"
        Me.SupplierClassNameLabel2.Size = New System.Drawing.Size(77, 13)
        Me.SupplierClassNameLabel2.TabIndex = 9
        Me.SupplierClassNameLabel2.Text = "ＫＫＫＫＱ"
        '
        'SupplierBusinessComboBox
        '
        Me.SupplierBusinessComboBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.SupplierBusinessComboBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.SupplierBusinessComboBox.DropDown.AllowResize = False
        Me.SupplierBusinessComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SupplierBusinessComboBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.SupplierBusinessComboBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.SupplierBusinessComboBox.ListHeaderPane.Visible = False
        Me.SupplierBusinessComboBox.Location = New System.Drawing.Point(93, 118)
        Me.SupplierBusinessComboBox.Name = "SupplierBusinessComboBox"
        Me.SupplierBusinessComboBox.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SupplierBusinessComboBox.Size = New System.Drawing.Size(126, 19)
        Me.SupplierBusinessComboBox.TabIndex = 11
        '
        'ItemClassNameLabel1
        '
        Me.ItemClassNameLabel1.AutoSize = True
        Me.ItemClassNameLabel1.Location = New System.Drawing.Point(99, 201)
        Me.ItemClassNameLabel1.Name = "ItemClassNameLabel1"
        Me.ItemClassNameLabel1.Size = New System.Drawing.Size(77, 13)
        Me.ItemClassNameLabel1.TabIndex = 7
        Me.ItemClassNameLabel1.Text = "ＫＫＫＫＱ"
        '
        'txtSirBukaCd
        '
        Me.txtSirBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirBukaCd.Format = "Aa9#"
        Me.txtSirBukaCd.HighlightText = True
        Me.txtSirBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirBukaCd.Location = New System.Drawing.Point(396, 118)
        Me.txtSirBukaCd.MaxLength = 4
        Me.txtSirBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirBukaCd.Name = "txtSirBukaCd"
        Me.txtSirBukaCd.orgInvalidCdClear = True
        Me.txtSirBukaCd.orgLabelNm1 = Nothing
        Me.txtSirBukaCd.orgLabelNm2 = Nothing
        Me.txtSirBukaCd.orgLabelRm = Me.lblSirBukaRm
        Me.txtSirBukaCd.orgNeedKeyDownSansyo = True
        Me.txtSirBukaCd.orgNeedValidCheck = True
        Me.txtSirBukaCd.orgNeedZaikoYou = False
        Me.txtSirBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtSirBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirBukaCd.TabIndex = 12
        Me.txtSirBukaCd.Text = "1234"
        '
        'SupplierClassNameLabel1
        '
        Me.SupplierClassNameLabel1.AutoSize = True
        Me.SupplierClassNameLabel1.Location = New System.Drawing.Point(99, 36)
        Me.SupplierClassNameLabel1.Name = "SupplierClassNameLabel1"
        Me.SupplierClassNameLabel1.Size = New System.Drawing.Size(77, 13)
        Me.SupplierClassNameLabel1.TabIndex = 7
        Me.SupplierClassNameLabel1.Text = "ＫＫＫＫＱ"
        '
        'txtSirTanCd
        '
        Me.txtSirTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirTanCd.Format = "Aa9#"
        Me.txtSirTanCd.HighlightText = True
        Me.txtSirTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirTanCd.Location = New System.Drawing.Point(623, 118)
        Me.txtSirTanCd.MaxLength = 4
        Me.txtSirTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirTanCd.Name = "txtSirTanCd"
        Me.txtSirTanCd.orgInvalidCdClear = True
        Me.txtSirTanCd.orgLabelNm1 = Nothing
        Me.txtSirTanCd.orgLabelNm2 = Nothing
        Me.txtSirTanCd.orgLabelRm = Me.lblSirTanRm
        Me.txtSirTanCd.orgNeedKeyDownSansyo = True
        Me.txtSirTanCd.orgNeedValidCheck = True
        Me.txtSirTanCd.orgNeedZaikoYou = False
        Me.txtSirTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtSirTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSirTanCd.TabIndex = 13
        Me.txtSirTanCd.Text = "1234"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(322, 118)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(77, 19)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "部課"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(16, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 19)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "仕入先締日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(545, 118)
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
        Me.Label45.Location = New System.Drawing.Point(16, 118)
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
        Me.Label42.Location = New System.Drawing.Point(16, 222)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 19)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "商品分類"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(16, 198)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 19)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.pnl6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(803, 273)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "帳票設定"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'pnl6
        '
        Me.pnl6.Controls.Add(Me.Label11)
        Me.pnl6.Controls.Add(Me.Label20)
        Me.pnl6.Controls.Add(Me.txtDataStartLine)
        Me.pnl6.Controls.Add(Me.txtPageRowCount)
        Me.pnl6.Controls.Add(Me.Label19)
        Me.pnl6.Controls.Add(Me.Label13)
        Me.pnl6.Controls.Add(Me.chkKaiPage)
        Me.pnl6.Controls.Add(Me.txtDesignSheetNm)
        Me.pnl6.Controls.Add(Me.btnShowDesignXls)
        Me.pnl6.Controls.Add(Me.Label62)
        Me.pnl6.Controls.Add(Me.Label64)
        Me.pnl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl6.Location = New System.Drawing.Point(3, 3)
        Me.pnl6.Name = "pnl6"
        Me.pnl6.Size = New System.Drawing.Size(797, 267)
        Me.pnl6.TabIndex = 2
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.Location = New System.Drawing.Point(98, 13)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(222, 17)
        Me.chkKaiPage.TabIndex = 11
        Me.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする"
        Me.chkKaiPage.UseVisualStyleBackColor = True
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignSheetNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDesignSheetNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDesignSheetNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDesignSheetNm.HighlightText = True
        Me.txtDesignSheetNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(151, 33)
        Me.txtDesignSheetNm.MaxLength = 30
        Me.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(15, 33)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(135, 19)
        Me.Label62.TabIndex = 28
        Me.Label62.Text = "デザインシート名"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label64.Location = New System.Drawing.Point(15, 11)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(77, 19)
        Me.Label64.TabIndex = 27
        Me.Label64.Text = "改ページ"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(16, 363)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "プリンタ"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboPrinter.BackColor = System.Drawing.Color.White
    End Sub

End Class
