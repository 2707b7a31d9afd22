Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    '変更する場合、Windows フォーム デザイナーにより変更される場合があります。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.orgDisableArrowKeys = False
        Me.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtTankaFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTankaFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTankaFr.Size = New System.Drawing.Size(99, 19)
        Me.txtTankaFr.Spin.AllowSpin = False
        Me.txtTankaFr.Spin.SpinOnKeys = False
        Me.txtTankaFr.Spin.SpinOnWheel = False
        Me.txtTankaFr.Spin.Wrap = False
        Me.txtTankaFr.TabIndex = 16
        '
        'txtKinFr
        '
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.DropDown.AllowDrop = False
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(510, 146)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.Spin.AllowSpin = False
        Me.txtKinFr.Spin.SpinOnKeys = False
        Me.txtKinFr.Spin.SpinOnWheel = False
        Me.txtKinFr.Spin.Wrap = False
        Me.txtKinFr.TabIndex = 18
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(405, 39)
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
        Me.Label56.Location = New System.Drawing.Point(216, 61)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "を含む"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 19)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "商品"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(7, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(7, 124)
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
        Me.Label29.Location = New System.Drawing.Point(7, 146)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 19)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "単価"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskTitle
        '
        Me.lblSirskTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirskTitle.Location = New System.Drawing.Point(432, 189)
        Me.lblSirskTitle.Name = "lblSirskTitle"
        Me.lblSirskTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblSirskTitle.TabIndex = 1
        Me.lblSirskTitle.Text = "仕入先"
        Me.lblSirskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(432, 146)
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
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(636, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 19)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "税区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(432, 102)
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
        Me.lblHinNm2Title.Location = New System.Drawing.Point(432, 58)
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
        Me.TabPage3.Size = New System.Drawing.Size(803, 321)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(その他)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.lblGaikokuFl_Title)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Soto)
        Me.pnlTab3.Controls.Add(Me.chkGaikoku_Uti)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm3)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm2)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd3)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd2)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm5)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm4)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd5)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd4)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab3.Controls.Add(Me.Label75)
        Me.pnlTab3.Controls.Add(Me.Label74)
        Me.pnlTab3.Controls.Add(Me.lblTokTanRm)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTab3.Controls.Add(Me.lblTokBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtTokSime)
        Me.pnlTab3.Controls.Add(Me.Label63)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTab3.Controls.Add(Me.cboTokJigyou)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokBukaCd)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokTanCd)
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
        Me.pnlTab3.Size = New System.Drawing.Size(803, 321)
        Me.pnlTab3.TabIndex = 19
        '
        'lblGaikokuFl_Title
        '
        Me.lblGaikokuFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikokuFl_Title.Location = New System.Drawing.Point(16, 139)
        Me.lblGaikokuFl_Title.Name = "lblGaikokuFl_Title"
        Me.lblGaikokuFl_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblGaikokuFl_Title.TabIndex = 61
        Me.lblGaikokuFl_Title.Text = "国内/海外"
        Me.lblGaikokuFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGaikoku_Soto
        '
        Me.chkGaikoku_Soto.AutoSize = True
        Me.chkGaikoku_Soto.Checked = True
        Me.chkGaikoku_Soto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGaikoku_Soto.Location = New System.Drawing.Point(157, 141)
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
        Me.chkGaikoku_Uti.Location = New System.Drawing.Point(97, 141)
        Me.chkGaikoku_Uti.Name = "chkGaikoku_Uti"
        Me.chkGaikoku_Uti.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Uti.TabIndex = 14
        Me.chkGaikoku_Uti.Text = "国内"
        Me.chkGaikoku_Uti.UseVisualStyleBackColor = True
        '
        'lblTokBnrNm3
        '
        Me.lblTokBnrNm3.AutoSize = True
        Me.lblTokBnrNm3.Location = New System.Drawing.Point(609, 58)
        Me.lblTokBnrNm3.Name = "lblTokBnrNm3"
        Me.lblTokBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm3.TabIndex = 51
        Me.lblTokBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm2
        '
        Me.lblTokBnrNm2.AutoSize = True
        Me.lblTokBnrNm2.Location = New System.Drawing.Point(381, 58)
        Me.lblTokBnrNm2.Name = "lblTokBnrNm2"
        Me.lblTokBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm2.TabIndex = 52
        Me.lblTokBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd3
        '
        Me.txtTokBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd3.Format = "Aa9#"
        Me.txtTokBnrCd3.HighlightText = True
        Me.txtTokBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd3.Location = New System.Drawing.Point(548, 55)
        Me.txtTokBnrCd3.MaxLength = 4
        Me.txtTokBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd3.Name = "txtTokBnrCd3"
        Me.txtTokBnrCd3.orgInvalidCdClear = True
        Me.txtTokBnrCd3.orgLabelNm1 = Nothing
        Me.txtTokBnrCd3.orgLabelNm2 = Nothing
        Me.txtTokBnrCd3.orgLabelRm = Me.lblTokBnrNm3
        Me.txtTokBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd3.orgNeedValidCheck = True
        Me.txtTokBnrCd3.orgNeedZaikoYou = False
        Me.txtTokBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr3
        Me.txtTokBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd3.TabIndex = 7
        Me.txtTokBnrCd3.Text = "1234"
        '
        'txtTokBnrCd2
        '
        Me.txtTokBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd2.Format = "Aa9#"
        Me.txtTokBnrCd2.HighlightText = True
        Me.txtTokBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd2.Location = New System.Drawing.Point(321, 55)
        Me.txtTokBnrCd2.MaxLength = 4
        Me.txtTokBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd2.Name = "txtTokBnrCd2"
        Me.txtTokBnrCd2.orgInvalidCdClear = True
        Me.txtTokBnrCd2.orgLabelNm1 = Nothing
        Me.txtTokBnrCd2.orgLabelNm2 = Nothing
        Me.txtTokBnrCd2.orgLabelRm = Me.lblTokBnrNm2
        Me.txtTokBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd2.orgNeedValidCheck = True
        Me.txtTokBnrCd2.orgNeedZaikoYou = False
        Me.txtTokBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr2
        Me.txtTokBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd2.TabIndex = 6
        Me.txtTokBnrCd2.Text = "1234"
        '
        'lblTokBnrNm5
        '
        Me.lblTokBnrNm5.AutoSize = True
        Me.lblTokBnrNm5.Location = New System.Drawing.Point(381, 77)
        Me.lblTokBnrNm5.Name = "lblTokBnrNm5"
        Me.lblTokBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm5.TabIndex = 47
        Me.lblTokBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm4
        '
        Me.lblTokBnrNm4.AutoSize = True
        Me.lblTokBnrNm4.Location = New System.Drawing.Point(152, 77)
        Me.lblTokBnrNm4.Name = "lblTokBnrNm4"
        Me.lblTokBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm4.TabIndex = 48
        Me.lblTokBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd5
        '
        Me.txtTokBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd5.Format = "Aa9#"
        Me.txtTokBnrCd5.HighlightText = True
        Me.txtTokBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd5.Location = New System.Drawing.Point(321, 74)
        Me.txtTokBnrCd5.MaxLength = 4
        Me.txtTokBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd5.Name = "txtTokBnrCd5"
        Me.txtTokBnrCd5.orgInvalidCdClear = True
        Me.txtTokBnrCd5.orgLabelNm1 = Nothing
        Me.txtTokBnrCd5.orgLabelNm2 = Nothing
        Me.txtTokBnrCd5.orgLabelRm = Me.lblTokBnrNm5
        Me.txtTokBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd5.orgNeedValidCheck = True
        Me.txtTokBnrCd5.orgNeedZaikoYou = False
        Me.txtTokBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr5
        Me.txtTokBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd5.TabIndex = 9
        Me.txtTokBnrCd5.Text = "1234"
        '
        'txtTokBnrCd4
        '
        Me.txtTokBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd4.Format = "Aa9#"
        Me.txtTokBnrCd4.HighlightText = True
        Me.txtTokBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd4.Location = New System.Drawing.Point(93, 74)
        Me.txtTokBnrCd4.MaxLength = 4
        Me.txtTokBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd4.Name = "txtTokBnrCd4"
        Me.txtTokBnrCd4.orgInvalidCdClear = True
        Me.txtTokBnrCd4.orgLabelNm1 = Nothing
        Me.txtTokBnrCd4.orgLabelNm2 = Nothing
        Me.txtTokBnrCd4.orgLabelRm = Me.lblTokBnrNm4
        Me.txtTokBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd4.orgNeedValidCheck = True
        Me.txtTokBnrCd4.orgNeedZaikoYou = False
        Me.txtTokBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr4
        Me.txtTokBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd4.TabIndex = 8
        Me.txtTokBnrCd4.Text = "1234"
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(609, 234)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 44
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(548, 231)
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
        Me.txtHinBnrCd6.TabIndex = 26
        Me.txtHinBnrCd6.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(381, 234)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 43
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(321, 231)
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
        Me.txtHinBnrCd5.TabIndex = 25
        Me.txtHinBnrCd5.Text = "1234"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(152, 234)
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
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(93, 231)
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
        Me.txtHinBnrCd4.TabIndex = 24
        Me.txtHinBnrCd4.Text = "1234"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(609, 214)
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
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(548, 211)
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
        Me.txtHinBnrCd3.TabIndex = 23
        Me.txtHinBnrCd3.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(381, 214)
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
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(321, 211)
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
        Me.txtHinBnrCd2.TabIndex = 22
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
        Me.Label74.Location = New System.Drawing.Point(12, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "得意先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokTanRm
        '
        Me.lblTokTanRm.AutoSize = True
        Me.lblTokTanRm.Location = New System.Drawing.Point(684, 120)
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
        Me.lblTokBukaRm.Location = New System.Drawing.Point(450, 119)
        Me.lblTokBukaRm.Name = "lblTokBukaRm"
        Me.lblTokBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBukaRm.TabIndex = 17
        Me.lblTokBukaRm.Text = "部課略名Ｑ"
        '
        'txtTokSime
        '
        Me.txtTokSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokSime.BackColor = System.Drawing.Color.White
        Me.txtTokSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokSime.ForeColor = System.Drawing.Color.Black
        Me.txtTokSime.Format = "9"
        Me.txtTokSime.HighlightText = True
        Me.txtTokSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokSime.Location = New System.Drawing.Point(93, 95)
        Me.txtTokSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokSime.Name = "txtTokSime"
        Me.txtTokSime.Size = New System.Drawing.Size(28, 19)
        Me.txtTokSime.TabIndex = 10
        Me.txtTokSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(119, 98)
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
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 187)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 16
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
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(152, 214)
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
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 187)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 17
        '
        'lblTokBnrNm1
        '
        Me.lblTokBnrNm1.AutoSize = True
        Me.lblTokBnrNm1.Location = New System.Drawing.Point(152, 58)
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
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(559, 190)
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
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 187)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 18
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
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(437, 190)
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
        Me.txtHinKbn4.Location = New System.Drawing.Point(520, 187)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 19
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
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(642, 33)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 4
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(322, 190)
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
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(642, 187)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 20
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(322, 36)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 9
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'txtTokBnrCd1
        '
        Me.txtTokBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBnrCd1.Format = "Aa9#"
        Me.txtTokBnrCd1.HighlightText = True
        Me.txtTokBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd1.Location = New System.Drawing.Point(93, 55)
        Me.txtTokBnrCd1.MaxLength = 4
        Me.txtTokBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd1.Name = "txtTokBnrCd1"
        Me.txtTokBnrCd1.orgInvalidCdClear = True
        Me.txtTokBnrCd1.orgLabelNm1 = Nothing
        Me.txtTokBnrCd1.orgLabelNm2 = Nothing
        Me.txtTokBnrCd1.orgLabelRm = Me.lblTokBnrNm1
        Me.txtTokBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd1.orgNeedValidCheck = True
        Me.txtTokBnrCd1.orgNeedZaikoYou = False
        Me.txtTokBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd1.TabIndex = 5
        Me.txtTokBnrCd1.Text = "1234"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(207, 190)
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
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(93, 211)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(207, 36)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 9
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'cboTokJigyou
        '
        Me.cboTokJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTokJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokJigyou.DropDown.AllowResize = False
        Me.cboTokJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTokJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTokJigyou.ListHeaderPane.Visible = False
        Me.cboTokJigyou.Location = New System.Drawing.Point(93, 117)
        Me.cboTokJigyou.Name = "cboTokJigyou"
        Me.cboTokJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboTokJigyou.Spin.AllowSpin = False
        Me.cboTokJigyou.Spin.SpinOnKeys = False
        Me.cboTokJigyou.Spin.SpinOnWheel = False
        Me.cboTokJigyou.Spin.Wrap = False
        Me.cboTokJigyou.TabIndex = 11
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(99, 190)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 7
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'txtTokBukaCd
        '
        Me.txtTokBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokBukaCd.Format = "Aa9#"
    End Sub

End Class
