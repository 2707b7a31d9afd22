Partial Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

    ' Written for this build: the layout of spdOutputItem_Sheet2, the output-item buttons and the
    ' basic-condition tab (TabPage3/pnlTab3) up to txtSimeYmd, whose designer part was missing.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spdOutputItem_Sheet1.RowHeader.Visible = False
        Me.spdOutputItem_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "Sheet2"
        Me.spdOutputItem_Sheet2.ColumnCount = 1
        Me.spdOutputItem_Sheet2.RowCount = 2
        Me.spdOutputItem_Sheet2.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.DefaultStyle.CellType = TextCellType2
        Me.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet2.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet2.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.Protect = True
        Me.spdOutputItem_Sheet2.RowHeader.Visible = False
        Me.spdOutputItem_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLeft.ForeColor = System.Drawing.Color.White
        Me.btnMoveLeft.Location = New System.Drawing.Point(165, 148)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveLeft.TabIndex = 1
        Me.btnMoveLeft.Text = "<　列を左へ移動(&L)"
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'btnDelColumn
        '
        Me.btnDelColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelColumn.ForeColor = System.Drawing.Color.White
        Me.btnDelColumn.Location = New System.Drawing.Point(603, 148)
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnDelColumn.TabIndex = 4
        Me.btnDelColumn.Text = "列を削除(&K)"
        Me.btnDelColumn.UseVisualStyleBackColor = False
        '
        'btnAddColumn
        '
        Me.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddColumn.ForeColor = System.Drawing.Color.White
        Me.btnAddColumn.Location = New System.Drawing.Point(497, 148)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnAddColumn.TabIndex = 3
        Me.btnAddColumn.Text = "列を追加(&T)"
        Me.btnAddColumn.UseVisualStyleBackColor = False
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveRight.ForeColor = System.Drawing.Color.White
        Me.btnMoveRight.Location = New System.Drawing.Point(322, 148)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveRight.TabIndex = 2
        Me.btnMoveRight.Text = "列を右へ移動(&R) ＞"
        Me.btnMoveRight.UseVisualStyleBackColor = False
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectOutput.ForeColor = System.Drawing.Color.White
        Me.btnSelectOutput.Location = New System.Drawing.Point(18, 142)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(131, 36)
        Me.btnSelectOutput.TabIndex = 1
        Me.btnSelectOutput.Text = "出力項目変更(&C)"
        Me.btnSelectOutput.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(803, 273)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(基本情報)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.txtRateTo)
        Me.pnlTab3.Controls.Add(Me.txtRateFr)
        Me.pnlTab3.Controls.Add(Me.lblRate_Kara)
        Me.pnlTab3.Controls.Add(Me.lblRate_Title)
        Me.pnlTab3.Controls.Add(Me.lblShipVia_Fukumu)
        Me.pnlTab3.Controls.Add(Me.lblShipVia_Title)
        Me.pnlTab3.Controls.Add(Me.txtShipVia)
        Me.pnlTab3.Controls.Add(Me.lblTukaCd_Title)
        Me.pnlTab3.Controls.Add(Me.txtTukaCd)
        Me.pnlTab3.Controls.Add(Me.pnlTorihiki)
        Me.pnlTab3.Controls.Add(Me.ChangeDateToBox)
        Me.pnlTab3.Controls.Add(Me.ChangeDateFromBox)
        Me.pnlTab3.Controls.Add(Me.Label1)
        Me.pnlTab3.Controls.Add(Me.Label18)
        Me.pnlTab3.Controls.Add(Me.Label7)
        Me.pnlTab3.Controls.Add(Me.Label47)
        Me.pnlTab3.Controls.Add(Me.Label59)
        Me.pnlTab3.Controls.Add(Me.chkHaifu_Mi)
        Me.pnlTab3.Controls.Add(Me.Label11)
        Me.pnlTab3.Controls.Add(Me.chkSirDenType_ExportCost)
        Me.pnlTab3.Controls.Add(Me.chkSirDenType_ImportCost)
        Me.pnlTab3.Controls.Add(Me.Label10)
        Me.pnlTab3.Controls.Add(Me.chkHaifu_Sumi)
        Me.pnlTab3.Controls.Add(Me.chkKeijoOff)
        Me.pnlTab3.Controls.Add(Me.chkSirDenType_Sir)
        Me.pnlTab3.Controls.Add(Me.Label12)
        Me.pnlTab3.Controls.Add(Me.AccountingOnCheck)
        Me.pnlTab3.Controls.Add(Me.txtDenNoFr)
        Me.pnlTab3.Controls.Add(Me.txtDenNoTo)
        Me.pnlTab3.Controls.Add(Me.Label6)
        Me.pnlTab3.Controls.Add(Me.Label15)
        Me.pnlTab3.Controls.Add(Me.Label16)
        Me.pnlTab3.Controls.Add(Me.Label8)
        Me.pnlTab3.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab3.Controls.Add(Me.Label9)
        Me.pnlTab3.Controls.Add(Me.txtInpman)
        Me.pnlTab3.Controls.Add(Me.lblChokusoTitle)
        Me.pnlTab3.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab3.Controls.Add(Me.DescriptionText)
        Me.pnlTab3.Controls.Add(Me.lblKenmeiTitle)
        Me.pnlTab3.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab3.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab3.Controls.Add(Me.lblKenmeiHukumu)
        Me.pnlTab3.Controls.Add(Me.lblGotantouHukumu)
        Me.pnlTab3.Controls.Add(Me.lblGotantouTitle)
        Me.pnlTab3.Controls.Add(Me.txtMemo)
        Me.pnlTab3.Controls.Add(Me.lblTikuTitle)
        Me.pnlTab3.Controls.Add(Me.txtKenmei)
        Me.pnlTab3.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab3.Controls.Add(Me.Label14)
        Me.pnlTab3.Controls.Add(Me.txtGotantou)
        Me.pnlTab3.Controls.Add(Me.txtSimeYmd)
        Me.pnlTab3.Controls.Add(Me.lblTanRm)
        Me.pnlTab3.Controls.Add(Me.BusinessCombo)
        Me.pnlTab3.Controls.Add(Me.txtTikuNm)
        Me.pnlTab3.Controls.Add(Me.txtSirskCd)
        Me.pnlTab3.Controls.Add(Me.lblSirskRm)
        Me.pnlTab3.Controls.Add(Me.lblBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtChokusoCd)
        Me.pnlTab3.Controls.Add(Me.lblChokusoRm)
        Me.pnlTab3.Controls.Add(Me.txtBukaCd)
        Me.pnlTab3.Controls.Add(Me.txtTikuCd)
        Me.pnlTab3.Controls.Add(Me.txtTanCd)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab3.TabIndex = 0
        '
        'txtRateTo
        '
        Me.txtRateTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRateTo.DropDown.AllowDrop = False
        Me.txtRateTo.HighlightText = True
        Me.txtRateTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRateTo.Location = New System.Drawing.Point(634, 120)
        Me.txtRateTo.Name = "txtRateTo"
        Me.txtRateTo.Size = New System.Drawing.Size(99, 19)
        Me.txtRateTo.Spin.AllowSpin = False
        Me.txtRateTo.TabIndex = 16
        '
        'txtRateFr
        '
        Me.txtRateFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRateFr.DropDown.AllowDrop = False
        Me.txtRateFr.HighlightText = True
        Me.txtRateFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRateFr.Location = New System.Drawing.Point(510, 120)
        Me.txtRateFr.Name = "txtRateFr"
        Me.txtRateFr.Size = New System.Drawing.Size(99, 19)
        Me.txtRateFr.Spin.AllowSpin = False
        Me.txtRateFr.TabIndex = 15
        '
        'lblRate_Kara
        '
        Me.lblRate_Kara.AutoSize = True
        Me.lblRate_Kara.Location = New System.Drawing.Point(612, 123)
        Me.lblRate_Kara.Name = "lblRate_Kara"
        Me.lblRate_Kara.TabIndex = 0
        Me.lblRate_Kara.Text = "～"
        '
        'lblRate_Title
        '
        Me.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRate_Title.Location = New System.Drawing.Point(432, 120)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblRate_Title.TabIndex = 0
        Me.lblRate_Title.Text = "レート"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShipVia_Fukumu
        '
        Me.lblShipVia_Fukumu.AutoSize = True
        Me.lblShipVia_Fukumu.Location = New System.Drawing.Point(218, 123)
        Me.lblShipVia_Fukumu.Name = "lblShipVia_Fukumu"
        Me.lblShipVia_Fukumu.TabIndex = 0
        Me.lblShipVia_Fukumu.Text = "を含む"
        '
        'lblShipVia_Title
        '
        Me.lblShipVia_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShipVia_Title.Location = New System.Drawing.Point(8, 120)
        Me.lblShipVia_Title.Name = "lblShipVia_Title"
        Me.lblShipVia_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblShipVia_Title.TabIndex = 0
        Me.lblShipVia_Title.Text = "Ship Via"
        Me.lblShipVia_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShipVia
        '
        Me.txtShipVia.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtShipVia.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtShipVia.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtShipVia.HighlightText = True
        Me.txtShipVia.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtShipVia.Location = New System.Drawing.Point(86, 120)
        Me.txtShipVia.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtShipVia.Name = "txtShipVia"
        Me.txtShipVia.Size = New System.Drawing.Size(126, 19)
        Me.txtShipVia.TabIndex = 13
        '
        'lblTukaCd_Title
        '
        Me.lblTukaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTukaCd_Title.Location = New System.Drawing.Point(432, 98)
        Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
        Me.lblTukaCd_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblTukaCd_Title.TabIndex = 0
        Me.lblTukaCd_Title.Text = "通貨"
        Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTukaCd
        '
        Me.txtTukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTukaCd.Format = "Aa9#"
        Me.txtTukaCd.HighlightText = True
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.Location = New System.Drawing.Point(510, 98)
        Me.txtTukaCd.MaxLength = 3
        Me.txtTukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.orgInvalidCdClear = True
        Me.txtTukaCd.orgLabelRm = Nothing
        Me.txtTukaCd.orgNeedKeyDownSansyo = True
        Me.txtTukaCd.orgNeedValidCheck = True
        Me.txtTukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTukaCd.TabIndex = 14
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.Controls.Add(Me.chkTorihiki_Mae)
        Me.pnlTorihiki.Controls.Add(Me.chkTorihiki_Gen)
        Me.pnlTorihiki.Controls.Add(Me.chkTorihiki_Miha)
        Me.pnlTorihiki.Controls.Add(Me.chkTorihiki_Kake)
        Me.pnlTorihiki.Location = New System.Drawing.Point(510, 10)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 2
        '
        'chkTorihiki_Mae
        '
        Me.chkTorihiki_Mae.AutoSize = True
        Me.chkTorihiki_Mae.Checked = True
        Me.chkTorihiki_Mae.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTorihiki_Mae.Location = New System.Drawing.Point(183, 1)
        Me.chkTorihiki_Mae.Name = "chkTorihiki_Mae"
        Me.chkTorihiki_Mae.TabIndex = 3
        Me.chkTorihiki_Mae.Text = "前払"
        Me.chkTorihiki_Mae.UseVisualStyleBackColor = True
        '
        'chkTorihiki_Gen
        '
        Me.chkTorihiki_Gen.AutoSize = True
        Me.chkTorihiki_Gen.Checked = True
        Me.chkTorihiki_Gen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTorihiki_Gen.Location = New System.Drawing.Point(119, 1)
        Me.chkTorihiki_Gen.Name = "chkTorihiki_Gen"
        Me.chkTorihiki_Gen.TabIndex = 2
        Me.chkTorihiki_Gen.Text = "現金"
        Me.chkTorihiki_Gen.UseVisualStyleBackColor = True
        '
        'chkTorihiki_Miha
        '
        Me.chkTorihiki_Miha.AutoSize = True
        Me.chkTorihiki_Miha.Checked = True
        Me.chkTorihiki_Miha.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTorihiki_Miha.Location = New System.Drawing.Point(55, 1)
        Me.chkTorihiki_Miha.Name = "chkTorihiki_Miha"
        Me.chkTorihiki_Miha.TabIndex = 1
        Me.chkTorihiki_Miha.Text = "未払"
        Me.chkTorihiki_Miha.UseVisualStyleBackColor = True
        '
        'chkTorihiki_Kake
        '
        Me.chkTorihiki_Kake.AutoSize = True
        Me.chkTorihiki_Kake.Checked = True
        Me.chkTorihiki_Kake.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTorihiki_Kake.Location = New System.Drawing.Point(5, 1)
        Me.chkTorihiki_Kake.Name = "chkTorihiki_Kake"
        Me.chkTorihiki_Kake.TabIndex = 0
        Me.chkTorihiki_Kake.Text = "掛"
        Me.chkTorihiki_Kake.UseVisualStyleBackColor = True
        '
        'ChangeDateToBox
        '
        Me.ChangeDateToBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateToBox.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateToBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateToBox.Location = New System.Drawing.Point(634, 208)
        Me.ChangeDateToBox.Name = "ChangeDateToBox"
        Me.ChangeDateToBox.orgMaxValue = "9999/12/31"
        Me.ChangeDateToBox.orgMinValue = "0001/01/01"
        Me.ChangeDateToBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateToBox.Size = New System.Drawing.Size(99, 19)
        Me.ChangeDateToBox.Spin.AllowSpin = False
        Me.ChangeDateToBox.TabIndex = 29
        '
        'ChangeDateFromBox
        '
        Me.ChangeDateFromBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateFromBox.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateFromBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateFromBox.Location = New System.Drawing.Point(510, 208)
        Me.ChangeDateFromBox.Name = "ChangeDateFromBox"
        Me.ChangeDateFromBox.orgMaxValue = "9999/12/31"
        Me.ChangeDateFromBox.orgMinValue = "0001/01/01"
        Me.ChangeDateFromBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateFromBox.Size = New System.Drawing.Size(99, 19)
        Me.ChangeDateFromBox.Spin.AllowSpin = False
        Me.ChangeDateFromBox.TabIndex = 28
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(188, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "～"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(432, 10)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 19)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "取引対象"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(8, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(432, 142)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(77, 19)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "計上"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label59.Location = New System.Drawing.Point(432, 164)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(77, 19)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "配賦"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHaifu_Mi
        '
        Me.chkHaifu_Mi.AutoSize = True
        Me.chkHaifu_Mi.Checked = True
        Me.chkHaifu_Mi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHaifu_Mi.Location = New System.Drawing.Point(600, 165)
        Me.chkHaifu_Mi.Name = "chkHaifu_Mi"
        Me.chkHaifu_Mi.TabIndex = 22
        Me.chkHaifu_Mi.Text = "未配賦"
        Me.chkHaifu_Mi.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(432, 186)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 19)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "伝票種別"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSirDenType_ExportCost
        '
        Me.chkSirDenType_ExportCost.AutoSize = True
        Me.chkSirDenType_ExportCost.Checked = True
        Me.chkSirDenType_ExportCost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSirDenType_ExportCost.Location = New System.Drawing.Point(690, 187)
        Me.chkSirDenType_ExportCost.Name = "chkSirDenType_ExportCost"
        Me.chkSirDenType_ExportCost.TabIndex = 26
        Me.chkSirDenType_ExportCost.Text = "輸出経費"
        Me.chkSirDenType_ExportCost.UseVisualStyleBackColor = True
        '
        'chkSirDenType_ImportCost
        '
        Me.chkSirDenType_ImportCost.AutoSize = True
        Me.chkSirDenType_ImportCost.Checked = True
        Me.chkSirDenType_ImportCost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSirDenType_ImportCost.Location = New System.Drawing.Point(600, 187)
        Me.chkSirDenType_ImportCost.Name = "chkSirDenType_ImportCost"
        Me.chkSirDenType_ImportCost.TabIndex = 25
        Me.chkSirDenType_ImportCost.Text = "輸入経費"
        Me.chkSirDenType_ImportCost.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(432, 208)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "更新日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHaifu_Sumi
        '
        Me.chkHaifu_Sumi.AutoSize = True
        Me.chkHaifu_Sumi.Checked = True
        Me.chkHaifu_Sumi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHaifu_Sumi.Location = New System.Drawing.Point(515, 165)
        Me.chkHaifu_Sumi.Name = "chkHaifu_Sumi"
        Me.chkHaifu_Sumi.TabIndex = 21
        Me.chkHaifu_Sumi.Text = "配賦済み"
        Me.chkHaifu_Sumi.UseVisualStyleBackColor = True
        '
        'chkKeijoOff
        '
        Me.chkKeijoOff.AutoSize = True
        Me.chkKeijoOff.Checked = True
        Me.chkKeijoOff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeijoOff.Location = New System.Drawing.Point(600, 143)
        Me.chkKeijoOff.Name = "chkKeijoOff"
        Me.chkKeijoOff.TabIndex = 19
        Me.chkKeijoOff.Text = "未計上"
        Me.chkKeijoOff.UseVisualStyleBackColor = True
        '
        'chkSirDenType_Sir
        '
        Me.chkSirDenType_Sir.AutoSize = True
        Me.chkSirDenType_Sir.Checked = True
        Me.chkSirDenType_Sir.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSirDenType_Sir.Location = New System.Drawing.Point(515, 187)
        Me.chkSirDenType_Sir.Name = "chkSirDenType_Sir"
        Me.chkSirDenType_Sir.TabIndex = 24
        Me.chkSirDenType_Sir.Text = "通常仕入"
        Me.chkSirDenType_Sir.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(612, 211)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "～"
        '
        'AccountingOnCheck
        '
        Me.AccountingOnCheck.AutoSize = True
        Me.AccountingOnCheck.Checked = True
        Me.AccountingOnCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AccountingOnCheck.Location = New System.Drawing.Point(515, 143)
        Me.AccountingOnCheck.Name = "AccountingOnCheck"
        Me.AccountingOnCheck.TabIndex = 18
        Me.AccountingOnCheck.Text = "計上済"
        Me.AccountingOnCheck.UseVisualStyleBackColor = True
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoFr.Format = "9"
        Me.txtDenNoFr.Location = New System.Drawing.Point(86, 10)
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtDenNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoFr.TabIndex = 0
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoTo.Format = "9"
        Me.txtDenNoTo.Location = New System.Drawing.Point(210, 10)
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtDenNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoTo.TabIndex = 1
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(8, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "仕入No"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(432, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(215, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "部課"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(8, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "締日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(145, 211)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.TabIndex = 0
        Me.lblInpmanRm.Text = "入力者略名"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(8, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "仕入先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(86, 208)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.txtInpman.TabIndex = 27
        '
        'lblChokusoTitle
        '
        Me.lblChokusoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChokusoTitle.Location = New System.Drawing.Point(8, 76)
        Me.lblChokusoTitle.Name = "lblChokusoTitle"
        Me.lblChokusoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblChokusoTitle.TabIndex = 0
        Me.lblChokusoTitle.Text = "直送先"
        Me.lblChokusoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(218, 189)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.TabIndex = 0
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'DescriptionText
        '
        Me.DescriptionText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.DescriptionText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.DescriptionText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DescriptionText.HighlightText = True
        Me.DescriptionText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.DescriptionText.Location = New System.Drawing.Point(86, 186)
        Me.DescriptionText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DescriptionText.Name = "DescriptionText"
        Me.DescriptionText.Size = New System.Drawing.Size(126, 19)
        Me.DescriptionText.TabIndex = 23
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(432, 54)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKenmeiTitle.TabIndex = 0
        Me.lblKenmeiTitle.Text = "件名"
        Me.lblKenmeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(642, 79)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.TabIndex = 0
        Me.lblMemoHukumu.Text = "を含む"
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemoTitle.Location = New System.Drawing.Point(432, 76)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblMemoTitle.TabIndex = 0
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(642, 57)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.TabIndex = 0
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(218, 145)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.TabIndex = 0
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(8, 142)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblGotantouTitle.TabIndex = 0
        Me.lblGotantouTitle.Text = "先方担当者"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(510, 76)
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(126, 19)
        Me.txtMemo.TabIndex = 9
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(8, 164)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuTitle.TabIndex = 0
        Me.lblTikuTitle.Text = "地区"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(510, 54)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(126, 19)
        Me.txtKenmei.TabIndex = 8
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(8, 186)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 0
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(8, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "入力者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(86, 142)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(126, 19)
        Me.txtGotantou.TabIndex = 17
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(86, 98)
        Me.txtSimeYmd.Name = "txtSimeYmd"
    End Sub

End Class
