Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    ' 本ビルドで記述：欠けていたデザイナー部分（出力項目の Sheet2・出力項目ボタン・抜粋条件(基本情報) タブ）を
    ' 宣言されたコントロールだけで最も簡素に並べたもの。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spdOutputItem_Sheet1.RowHeader.Visible = False
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "Sheet2"
        Me.spdOutputItem_Sheet2.ColumnCount = 1
        Me.spdOutputItem_Sheet2.RowCount = 2
        Me.spdOutputItem_Sheet2.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers
        Me.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.DefaultStyle.CellType = TextCellType2
        Me.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet2.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet2.Protect = True
        Me.spdOutputItem_Sheet2.RowHeader.Visible = False
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLeft.ForeColor = System.Drawing.Color.White
        Me.btnMoveLeft.Location = New System.Drawing.Point(165, 148)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveLeft.Text = "<　列を左へ移動(&L)"
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveRight.ForeColor = System.Drawing.Color.White
        Me.btnMoveRight.Location = New System.Drawing.Point(322, 148)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveRight.Text = "列を右へ移動　>(&R)"
        Me.btnMoveRight.UseVisualStyleBackColor = False
        '
        'btnAddColumn
        '
        Me.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddColumn.ForeColor = System.Drawing.Color.White
        Me.btnAddColumn.Location = New System.Drawing.Point(497, 148)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(100, 23)
        Me.btnAddColumn.Text = "列を追加(&I)"
        Me.btnAddColumn.UseVisualStyleBackColor = False
        '
        'btnDelColumn
        '
        Me.btnDelColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelColumn.ForeColor = System.Drawing.Color.White
        Me.btnDelColumn.Location = New System.Drawing.Point(603, 148)
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnDelColumn.Text = "列を削除(&K)"
        Me.btnDelColumn.UseVisualStyleBackColor = False
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelectOutput.ForeColor = System.Drawing.Color.White
        Me.btnSelectOutput.Location = New System.Drawing.Point(10, 148)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(149, 23)
        Me.btnSelectOutput.Text = "出力項目変更(&C)"
        Me.btnSelectOutput.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "売上No"
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.Location = New System.Drawing.Point(86, 10)
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(100, 19)
        Me.txtDenNoFr.TabIndex = 101
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(190, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "～"
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.Location = New System.Drawing.Point(210, 10)
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(100, 19)
        Me.txtDenNoTo.TabIndex = 102
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(450, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "計上"
        '
        'chkKeijoOn
        '
        Me.chkKeijoOn.AutoSize = True
        Me.chkKeijoOn.Location = New System.Drawing.Point(510, 10)
        Me.chkKeijoOn.Name = "chkKeijoOn"
        Me.chkKeijoOn.Size = New System.Drawing.Size(80, 17)
        Me.chkKeijoOn.Text = "計上済"
        Me.chkKeijoOn.TabIndex = 103
        Me.chkKeijoOn.UseVisualStyleBackColor = True
        '
        'chkKeijoOff
        '
        Me.chkKeijoOff.AutoSize = True
        Me.chkKeijoOff.Location = New System.Drawing.Point(590, 10)
        Me.chkKeijoOff.Name = "chkKeijoOff"
        Me.chkKeijoOff.Size = New System.Drawing.Size(80, 17)
        Me.chkKeijoOff.Text = "未計上"
        Me.chkKeijoOff.TabIndex = 104
        Me.chkKeijoOff.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "事業所"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(240, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "部課"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(450, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "担当者"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "得意先"
        '
        'lblNounyuTitle
        '
        Me.lblNounyuTitle.AutoSize = True
        Me.lblNounyuTitle.Location = New System.Drawing.Point(10, 79)
        Me.lblNounyuTitle.Name = "lblNounyuTitle"
        Me.lblNounyuTitle.Text = "納入先"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(450, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "締日"
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.AutoSize = True
        Me.lblGotantouTitle.Location = New System.Drawing.Point(10, 101)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Text = "御担当"
        '
        'txtGotantou
        '
        Me.txtGotantou.Location = New System.Drawing.Point(86, 98)
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(126, 19)
        Me.txtGotantou.TabIndex = 105
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(218, 101)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'lblTokskTnoTitle
        '
        Me.lblTokskTnoTitle.AutoSize = True
        Me.lblTokskTnoTitle.Location = New System.Drawing.Point(300, 101)
        Me.lblTokskTnoTitle.Name = "lblTokskTnoTitle"
        Me.lblTokskTnoTitle.Text = "得意先担当"
        '
        'txtTokskTno
        '
        Me.txtTokskTno.Location = New System.Drawing.Point(380, 98)
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskTno.TabIndex = 106
        '
        'lblTokskTnoHukumu
        '
        Me.lblTokskTnoHukumu.AutoSize = True
        Me.lblTokskTnoHukumu.Location = New System.Drawing.Point(512, 101)
        Me.lblTokskTnoHukumu.Name = "lblTokskTnoHukumu"
        Me.lblTokskTnoHukumu.Text = "を含む"
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.AutoSize = True
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(10, 123)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Text = "件名"
        '
        'txtKenmei
        '
        Me.txtKenmei.Location = New System.Drawing.Point(86, 120)
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(126, 19)
        Me.txtKenmei.TabIndex = 107
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(218, 123)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.AutoSize = True
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(300, 123)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Text = "摘要"
        '
        'txtTekiyou
        '
        Me.txtTekiyou.Location = New System.Drawing.Point(380, 120)
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(126, 19)
        Me.txtTekiyou.TabIndex = 108
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(512, 123)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.AutoSize = True
        Me.lblMemoTitle.Location = New System.Drawing.Point(10, 145)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Text = "メモ"
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(86, 142)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(126, 19)
        Me.txtMemo.TabIndex = 109
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(218, 145)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Text = "を含む"
        '
        'lblShipVia_Title
        '
        Me.lblShipVia_Title.AutoSize = True
        Me.lblShipVia_Title.Location = New System.Drawing.Point(300, 145)
        Me.lblShipVia_Title.Name = "lblShipVia_Title"
        Me.lblShipVia_Title.Text = "Ship Via"
        '
        'txtShipVia
        '
        Me.txtShipVia.Location = New System.Drawing.Point(380, 142)
        Me.txtShipVia.Name = "txtShipVia"
        Me.txtShipVia.Size = New System.Drawing.Size(126, 19)
        Me.txtShipVia.TabIndex = 110
        '
        'lblShipVia_Fukumu
        '
        Me.lblShipVia_Fukumu.AutoSize = True
        Me.lblShipVia_Fukumu.Location = New System.Drawing.Point(512, 145)
        Me.lblShipVia_Fukumu.Name = "lblShipVia_Fukumu"
        Me.lblShipVia_Fukumu.Text = "を含む"
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.AutoSize = True
        Me.lblTikuTitle.Location = New System.Drawing.Point(10, 167)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Text = "地区"
        '
        'lblVesselName_Title
        '
        Me.lblVesselName_Title.AutoSize = True
        Me.lblVesselName_Title.Location = New System.Drawing.Point(300, 167)
        Me.lblVesselName_Title.Name = "lblVesselName_Title"
        Me.lblVesselName_Title.Text = "Vessel Name"
        '
        'txtVesselName
        '
        Me.txtVesselName.Location = New System.Drawing.Point(380, 164)
        Me.txtVesselName.Name = "txtVesselName"
        Me.txtVesselName.Size = New System.Drawing.Size(126, 19)
        Me.txtVesselName.TabIndex = 111
        '
        'lblVesselName_Fukumu
        '
        Me.lblVesselName_Fukumu.AutoSize = True
        Me.lblVesselName_Fukumu.Location = New System.Drawing.Point(512, 167)
        Me.lblVesselName_Fukumu.Name = "lblVesselName_Fukumu"
        Me.lblVesselName_Fukumu.Text = "を含む"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(10, 189)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "通貨"
        '
        'txtTukaCd
        '
        Me.txtTukaCd.Location = New System.Drawing.Point(86, 186)
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTukaCd.TabIndex = 112
        Me.txtTukaCd.MaxLength = 3
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.orgInvalidCdClear = True
        Me.txtTukaCd.orgNeedKeyDownSansyo = True
        Me.txtTukaCd.orgNeedValidCheck = True
        Me.txtTukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tuka
        '
        'lblRate_Title
        '
        Me.lblRate_Title.AutoSize = True
        Me.lblRate_Title.Location = New System.Drawing.Point(300, 189)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Text = "レート"
        '
        'txtRateFr
        '
        Me.txtRateFr.Location = New System.Drawing.Point(380, 186)
        Me.txtRateFr.Name = "txtRateFr"
        Me.txtRateFr.Size = New System.Drawing.Size(90, 19)
        Me.txtRateFr.TabIndex = 113
        '
        'lblRate_Kara
        '
        Me.lblRate_Kara.AutoSize = True
        Me.lblRate_Kara.Location = New System.Drawing.Point(474, 189)
        Me.lblRate_Kara.Name = "lblRate_Kara"
        Me.lblRate_Kara.Text = "～"
        '
        'txtRateTo
        '
        Me.txtRateTo.Location = New System.Drawing.Point(494, 186)
        Me.txtRateTo.Name = "txtRateTo"
        Me.txtRateTo.Size = New System.Drawing.Size(90, 19)
        Me.txtRateTo.TabIndex = 114
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 211)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "取引区分"
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.Location = New System.Drawing.Point(86, 206)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(400, 22)
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(4, 2)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(80, 17)
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.TabIndex = 115
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(94, 2)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(80, 17)
        Me.radTorihikiKake.Text = "掛売"
        Me.radTorihikiKake.TabIndex = 116
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiCash
        '
        Me.radTorihikiCash.AutoSize = True
        Me.radTorihikiCash.Location = New System.Drawing.Point(184, 2)
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Size = New System.Drawing.Size(80, 17)
        Me.radTorihikiCash.Text = "現金"
        Me.radTorihikiCash.TabIndex = 117
        Me.radTorihikiCash.UseVisualStyleBackColor = True
        '
        'radTorihikiMae
        '
        Me.radTorihikiMae.AutoSize = True
        Me.radTorihikiMae.Location = New System.Drawing.Point(274, 2)
        Me.radTorihikiMae.Name = "radTorihikiMae"
        Me.radTorihikiMae.Size = New System.Drawing.Size(80, 17)
        Me.radTorihikiMae.Text = "前受金相殺"
        Me.radTorihikiMae.TabIndex = 118
        Me.radTorihikiMae.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 233)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "入力者"
        '
        'txtInpman
        '
        Me.txtInpman.Location = New System.Drawing.Point(86, 230)
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.txtInpman.TabIndex = 119
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(145, 233)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Text = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(300, 233)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "変更日"
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.Location = New System.Drawing.Point(380, 230)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtChgYmdFr.TabIndex = 120
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(483, 233)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "～"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.Location = New System.Drawing.Point(503, 230)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtChgYmdTo.TabIndex = 121
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(803, 273)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(基本情報)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(797, 267)
        Me.pnlTab3.TabIndex = 0
        Me.pnlTab3.Controls.Add(Me.Label6)
        Me.pnlTab3.Controls.Add(Me.txtDenNoFr)
        Me.pnlTab3.Controls.Add(Me.Label15)
        Me.pnlTab3.Controls.Add(Me.txtDenNoTo)
        Me.pnlTab3.Controls.Add(Me.Label1)
        Me.pnlTab3.Controls.Add(Me.chkKeijoOn)
        Me.pnlTab3.Controls.Add(Me.chkKeijoOff)
        Me.pnlTab3.Controls.Add(Me.Label7)
        Me.pnlTab3.Controls.Add(Me.Label8)
        Me.pnlTab3.Controls.Add(Me.Label9)
        Me.pnlTab3.Controls.Add(Me.Label10)
        Me.pnlTab3.Controls.Add(Me.lblNounyuTitle)
        Me.pnlTab3.Controls.Add(Me.Label11)
        Me.pnlTab3.Controls.Add(Me.lblGotantouTitle)
        Me.pnlTab3.Controls.Add(Me.txtGotantou)
        Me.pnlTab3.Controls.Add(Me.lblGotantouHukumu)
        Me.pnlTab3.Controls.Add(Me.lblTokskTnoTitle)
        Me.pnlTab3.Controls.Add(Me.txtTokskTno)
        Me.pnlTab3.Controls.Add(Me.lblTokskTnoHukumu)
        Me.pnlTab3.Controls.Add(Me.lblKenmeiTitle)
        Me.pnlTab3.Controls.Add(Me.txtKenmei)
        Me.pnlTab3.Controls.Add(Me.lblKenmeiHukumu)
        Me.pnlTab3.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab3.Controls.Add(Me.txtTekiyou)
        Me.pnlTab3.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab3.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab3.Controls.Add(Me.txtMemo)
        Me.pnlTab3.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab3.Controls.Add(Me.lblShipVia_Title)
        Me.pnlTab3.Controls.Add(Me.txtShipVia)
        Me.pnlTab3.Controls.Add(Me.lblShipVia_Fukumu)
        Me.pnlTab3.Controls.Add(Me.lblTikuTitle)
        Me.pnlTab3.Controls.Add(Me.lblVesselName_Title)
        Me.pnlTab3.Controls.Add(Me.txtVesselName)
        Me.pnlTab3.Controls.Add(Me.lblVesselName_Fukumu)
        Me.pnlTab3.Controls.Add(Me.Label47)
        Me.pnlTab3.Controls.Add(Me.txtTukaCd)
        Me.pnlTab3.Controls.Add(Me.lblRate_Title)
        Me.pnlTab3.Controls.Add(Me.txtRateFr)
        Me.pnlTab3.Controls.Add(Me.lblRate_Kara)
        Me.pnlTab3.Controls.Add(Me.txtRateTo)
        Me.pnlTab3.Controls.Add(Me.Label12)
        Me.pnlTab3.Controls.Add(Me.pnlTorihiki)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiCash)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiMae)
        Me.pnlTab3.Controls.Add(Me.Label14)
        Me.pnlTab3.Controls.Add(Me.txtInpman)
        Me.pnlTab3.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab3.Controls.Add(Me.Label16)
        Me.pnlTab3.Controls.Add(Me.txtChgYmdFr)
        Me.pnlTab3.Controls.Add(Me.Label18)
        Me.pnlTab3.Controls.Add(Me.txtChgYmdTo)
        Me.pnlTab3.Controls.Add(Me.txtSimeYmd)
        Me.pnlTab3.Controls.Add(Me.lblTanRm)
        Me.pnlTab3.Controls.Add(Me.cboJigyou)
        Me.pnlTab3.Controls.Add(Me.txtTikuNm)
        Me.pnlTab3.Controls.Add(Me.txtTokskCd)
        Me.pnlTab3.Controls.Add(Me.lblTokskRm)
        Me.pnlTab3.Controls.Add(Me.lblBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtNounyuCd)
        Me.pnlTab3.Controls.Add(Me.lblNounyuRm)
        Me.pnlTab3.Controls.Add(Me.txtBukaCd)
        Me.pnlTab3.Controls.Add(Me.txtTikuCd)
        Me.pnlTab3.Controls.Add(Me.txtTanCd)
    End Sub
End Class
