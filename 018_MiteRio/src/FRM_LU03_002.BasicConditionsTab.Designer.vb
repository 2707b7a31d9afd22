Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim textCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()

        Me.spdOutputItem_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        CType(Me.spdOutputItem_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.RowHeader.Visible = False
        Me.spdOutputItem_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.SheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "spdOutputItem_Sheet2"
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet2.ColumnCount = 1
        Me.spdOutputItem_Sheet2.RowCount = 2
        Me.spdOutputItem_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        CType(Me.spdOutputItem_Sheet2.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        CType(Me.spdOutputItem_Sheet2.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        CType(Me.spdOutputItem_Sheet2.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        CType(Me.spdOutputItem_Sheet2.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.DefaultStyle.CellType = textCellType7
        Me.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet2.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet2.DefaultStyle.Renderer = textCellType7
        Me.spdOutputItem_Sheet2.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdOutputItem_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.Protect = True
        CType(Me.spdOutputItem_Sheet2.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spdOutputItem_Sheet2.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        CType(Me.spdOutputItem_Sheet2.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.RowHeader.Visible = False
        Me.spdOutputItem_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdOutputItem_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet2.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLeft.ForeColor = System.Drawing.Color.White
        Me.btnMoveLeft.Location = New System.Drawing.Point(165, 149)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveLeft.TabIndex = 1
        Me.btnMoveLeft.Text = "<　列を左へ移動(&L)"
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'btnAddColumn
        '
        Me.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddColumn.ForeColor = System.Drawing.Color.White
        Me.btnAddColumn.Location = New System.Drawing.Point(497, 149)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnAddColumn.TabIndex = 1
        Me.btnAddColumn.Text = "列を追加(&T)"
        Me.btnAddColumn.UseVisualStyleBackColor = False
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveRight.ForeColor = System.Drawing.Color.White
        Me.btnMoveRight.Location = New System.Drawing.Point(322, 149)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(151, 23)
        Me.btnMoveRight.TabIndex = 1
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
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlTab1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(803, 321)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "抜粋条件(基本情報)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.txtRateTo)
        Me.pnlTab1.Controls.Add(Me.txtRateFr)
        Me.pnlTab1.Controls.Add(Me.lblRate_Kara)
        Me.pnlTab1.Controls.Add(Me.lblRate_Title)
        Me.pnlTab1.Controls.Add(Me.lblTukaCd_Title)
        Me.pnlTab1.Controls.Add(Me.lblVesselName_Fukumu)
        Me.pnlTab1.Controls.Add(Me.lblShipVia_Fukumu)
        Me.pnlTab1.Controls.Add(Me.lblVesselName_Title)
        Me.pnlTab1.Controls.Add(Me.lblShipVia_Title)
        Me.pnlTab1.Controls.Add(Me.txtVesselName)
        Me.pnlTab1.Controls.Add(Me.txtShipVia)
        Me.pnlTab1.Controls.Add(Me.txtTukaCd)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdTo)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label12)
        Me.pnlTab1.Controls.Add(Me.Label13)
        Me.pnlTab1.Controls.Add(Me.chkMitStateSittyu)
        Me.pnlTab1.Controls.Add(Me.chkMitStateKari)
        Me.pnlTab1.Controls.Add(Me.chkMitStateMitumori)
        Me.pnlTab1.Controls.Add(Me.Label5)
        Me.pnlTab1.Controls.Add(Me.Label6)
        Me.pnlTab1.Controls.Add(Me.Label71)
        Me.pnlTab1.Controls.Add(Me.Label7)
        Me.pnlTab1.Controls.Add(Me.Label15)
        Me.pnlTab1.Controls.Add(Me.Label16)
        Me.pnlTab1.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab1.Controls.Add(Me.Label9)
        Me.pnlTab1.Controls.Add(Me.txtInpman)
        Me.pnlTab1.Controls.Add(Me.lblNounyuTitle)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab1.Controls.Add(Me.txtTekiyou)
        Me.pnlTab1.Controls.Add(Me.lblKenmeiTitle)
        Me.pnlTab1.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab1.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab1.Controls.Add(Me.lblKenmeiHukumu)
        Me.pnlTab1.Controls.Add(Me.Label70)
        Me.pnlTab1.Controls.Add(Me.Label66)
        Me.pnlTab1.Controls.Add(Me.Label69)
        Me.pnlTab1.Controls.Add(Me.Label64)
        Me.pnlTab1.Controls.Add(Me.lblGotantouHukumu)
        Me.pnlTab1.Controls.Add(Me.Label68)
        Me.pnlTab1.Controls.Add(Me.Label65)
        Me.pnlTab1.Controls.Add(Me.Label67)
        Me.pnlTab1.Controls.Add(Me.Label32)
        Me.pnlTab1.Controls.Add(Me.lblGotantouTitle)
        Me.pnlTab1.Controls.Add(Me.txtYukoKigen)
        Me.pnlTab1.Controls.Add(Me.txtMemo)
        Me.pnlTab1.Controls.Add(Me.txtNounyuBasyo)
        Me.pnlTab1.Controls.Add(Me.txtTorihiki)
        Me.pnlTab1.Controls.Add(Me.txtKenmei)
        Me.pnlTab1.Controls.Add(Me.txtNounyuKigen)
        Me.pnlTab1.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab1.Controls.Add(Me.Label14)
        Me.pnlTab1.Controls.Add(Me.txtGotantou)
        Me.pnlTab1.Controls.Add(Me.txtMitNoFr)
        Me.pnlTab1.Controls.Add(Me.txtMitNoTo)
        Me.pnlTab1.Controls.Add(Me.lblTanRm)
        Me.pnlTab1.Controls.Add(Me.cboJigyou)
        Me.pnlTab1.Controls.Add(Me.txtTokskCd)
        Me.pnlTab1.Controls.Add(Me.lblBukaRm)
        Me.pnlTab1.Controls.Add(Me.txtNounyuCd)
        Me.pnlTab1.Controls.Add(Me.lblNounyuRm)
        Me.pnlTab1.Controls.Add(Me.txtBukaCd)
        Me.pnlTab1.Controls.Add(Me.lblTokskRm)
        Me.pnlTab1.Controls.Add(Me.txtTanCd)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.Size = New System.Drawing.Size(797, 315)
        Me.pnlTab1.TabIndex = 0
        '
        'txtRateTo
        '
        Me.txtRateTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRateTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRateTo.DropDown.AllowDrop = False
        Me.txtRateTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRateTo.HighlightText = True
        Me.txtRateTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRateTo.Location = New System.Drawing.Point(635, 137)
        Me.txtRateTo.Name = "txtRateTo"
        Me.txtRateTo.orgDisableArrowKeys = False
        Me.txtRateTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Disable
        Me.txtRateTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtRateTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtRateTo.Size = New System.Drawing.Size(99, 19)
        CType(Me.txtRateTo.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        CType(Me.txtRateTo.Spin, GrapeCity.Win.Editors.Spin).SpinOnKeys = False
        CType(Me.txtRateTo.Spin, GrapeCity.Win.Editors.Spin).SpinOnWheel = False
        CType(Me.txtRateTo.Spin, GrapeCity.Win.Editors.Spin).Wrap = False
        Me.txtRateTo.TabIndex = 15
        '
        'txtRateFr
        '
        Me.txtRateFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRateFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRateFr.DropDown.AllowDrop = False
        Me.txtRateFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRateFr.HighlightText = True
        Me.txtRateFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRateFr.Location = New System.Drawing.Point(509, 137)
        Me.txtRateFr.Name = "txtRateFr"
        Me.txtRateFr.orgDisableArrowKeys = False
        Me.txtRateFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Disable
        Me.txtRateFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtRateFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtRateFr.Size = New System.Drawing.Size(99, 19)
        CType(Me.txtRateFr.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        CType(Me.txtRateFr.Spin, GrapeCity.Win.Editors.Spin).SpinOnKeys = False
        CType(Me.txtRateFr.Spin, GrapeCity.Win.Editors.Spin).SpinOnWheel = False
        CType(Me.txtRateFr.Spin, GrapeCity.Win.Editors.Spin).Wrap = False
        Me.txtRateFr.TabIndex = 14
        '
        'lblRate_Kara
        '
        Me.lblRate_Kara.AutoSize = True
        Me.lblRate_Kara.Location = New System.Drawing.Point(613, 140)
        Me.lblRate_Kara.Name = "lblRate_Kara"
        Me.lblRate_Kara.Size = New System.Drawing.Size(21, 13)
        Me.lblRate_Kara.TabIndex = 100
        Me.lblRate_Kara.Text = "～"
        '
        'lblRate_Title
        '
        Me.lblRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRate_Title.Location = New System.Drawing.Point(431, 137)
        Me.lblRate_Title.Name = "lblRate_Title"
        Me.lblRate_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblRate_Title.TabIndex = 99
        Me.lblRate_Title.Text = "レート"
        Me.lblRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTukaCd_Title
        '
        Me.lblTukaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTukaCd_Title.Location = New System.Drawing.Point(431, 115)
        Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
        Me.lblTukaCd_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblTukaCd_Title.TabIndex = 94
        Me.lblTukaCd_Title.Text = "通貨"
        Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVesselName_Fukumu
        '
        Me.lblVesselName_Fukumu.AutoSize = True
        Me.lblVesselName_Fukumu.Location = New System.Drawing.Point(214, 140)
        Me.lblVesselName_Fukumu.Name = "lblVesselName_Fukumu"
        Me.lblVesselName_Fukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblVesselName_Fukumu.TabIndex = 98
        Me.lblVesselName_Fukumu.Text = "を含む"
        '
        'lblShipVia_Fukumu
        '
        Me.lblShipVia_Fukumu.AutoSize = True
        Me.lblShipVia_Fukumu.Location = New System.Drawing.Point(214, 118)
        Me.lblShipVia_Fukumu.Name = "lblShipVia_Fukumu"
        Me.lblShipVia_Fukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblShipVia_Fukumu.TabIndex = 97
        Me.lblShipVia_Fukumu.Text = "を含む"
        '
        'lblVesselName_Title
        '
        Me.lblVesselName_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblVesselName_Title.Location = New System.Drawing.Point(7, 137)
        Me.lblVesselName_Title.Name = "lblVesselName_Title"
        Me.lblVesselName_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblVesselName_Title.TabIndex = 96
        Me.lblVesselName_Title.Text = "船名等"
        Me.lblVesselName_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShipVia_Title
        '
        Me.lblShipVia_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShipVia_Title.Location = New System.Drawing.Point(7, 115)
        Me.lblShipVia_Title.Name = "lblShipVia_Title"
        Me.lblShipVia_Title.Size = New System.Drawing.Size(77, 19)
        Me.lblShipVia_Title.TabIndex = 95
        Me.lblShipVia_Title.Text = "Ship Via"
        Me.lblShipVia_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtVesselName
        '
        Me.txtVesselName.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtVesselName.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtVesselName.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtVesselName.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtVesselName.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtVesselName.HighlightText = True
        Me.txtVesselName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtVesselName.Location = New System.Drawing.Point(84, 137)
        Me.txtVesselName.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtVesselName.Name = "txtVesselName"
        Me.txtVesselName.Size = New System.Drawing.Size(126, 19)
        Me.txtVesselName.TabIndex = 13
        Me.txtVesselName.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtShipVia
        '
        Me.txtShipVia.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtShipVia.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtShipVia.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtShipVia.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtShipVia.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtShipVia.HighlightText = True
        Me.txtShipVia.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtShipVia.Location = New System.Drawing.Point(84, 115)
        Me.txtShipVia.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtShipVia.Name = "txtShipVia"
        Me.txtShipVia.Size = New System.Drawing.Size(126, 19)
        Me.txtShipVia.TabIndex = 11
        Me.txtShipVia.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTukaCd
        '
        Me.txtTukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTukaCd.Format = "Aa9#"
        Me.txtTukaCd.HighlightText = True
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.Location = New System.Drawing.Point(509, 115)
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
        Me.txtTukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTukaCd.TabIndex = 12
        Me.txtTukaCd.Text = "12"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(636, 247)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Disable
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        GcShortcut1.SetShortcuts(Me.txtChgYmdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtChgYmdTo, Me.txtChgYmdTo}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtChgYmdTo.Size = New System.Drawing.Size(97, 19)
        CType(Me.txtChgYmdTo.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        CType(Me.txtChgYmdTo.Spin, GrapeCity.Win.Editors.Spin).SpinOnKeys = False
        CType(Me.txtChgYmdTo.Spin, GrapeCity.Win.Editors.Spin).SpinOnWheel = False
        CType(Me.txtChgYmdTo.Spin, GrapeCity.Win.Editors.Spin).Wrap = False
        Me.txtChgYmdTo.TabIndex = 25
        Me.txtChgYmdTo.Value = New Date(2010, 7, 7, 2, 6, 20, 0)
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(510, 247)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Disable
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(99, 19)
        CType(Me.txtChgYmdFr.Spin, GrapeCity.Win.Editors.Spin).AllowSpin = False
        CType(Me.txtChgYmdFr.Spin, GrapeCity.Win.Editors.Spin).SpinOnKeys = False
        CType(Me.txtChgYmdFr.Spin, GrapeCity.Win.Editors.Spin).SpinOnWheel = False
        CType(Me.txtChgYmdFr.Spin, GrapeCity.Win.Editors.Spin).Wrap = False
        Me.txtChgYmdFr.TabIndex = 24
        Me.txtChgYmdFr.Value = New Date(2010, 7, 7, 2, 6, 22, 0)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(432, 247)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 19)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "更新日"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(614, 250)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(21, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "～"
        '
        'chkMitStateSittyu
        '
        Me.chkMitStateSittyu.AutoSize = True
        Me.chkMitStateSittyu.Location = New System.Drawing.Point(224, 7)
        Me.chkMitStateSittyu.Name = "chkMitStateSittyu"
        Me.chkMitStateSittyu.Size = New System.Drawing.Size(54, 17)
        Me.chkMitStateSittyu.TabIndex = 2
        Me.chkMitStateSittyu.Text = "失注"
        Me.chkMitStateSittyu.UseVisualStyleBackColor = True
        '
        'chkMitStateKari
        '
        Me.chkMitStateKari.AutoSize = True
        Me.chkMitStateKari.Location = New System.Drawing.Point(90, 7)
        Me.chkMitStateKari.Name = "chkMitStateKari"
        Me.chkMitStateKari.Size = New System.Drawing.Size(68, 17)
        Me.chkMitStateKari.TabIndex = 0
        Me.chkMitStateKari.Text = "仮見積"
        Me.chkMitStateKari.UseVisualStyleBackColor = True
        '
        'chkMitStateMitumori
        '
        Me.chkMitStateMitumori.AutoSize = True
        Me.chkMitStateMitumori.Location = New System.Drawing.Point(164, 7)
        Me.chkMitStateMitumori.Name = "chkMitStateMitumori"
        Me.chkMitStateMitumori.Size = New System.Drawing.Size(54, 17)
        Me.chkMitStateMitumori.TabIndex = 1
        Me.chkMitStateMitumori.Text = "見積"
        Me.chkMitStateMitumori.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(7, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "見積No"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(187, 30)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(21, 13)
        Me.Label71.TabIndex = 20
        Me.Label71.Text = "～"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(7, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(432, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(213, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "部課"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.AutoSize = True
        Me.lblInpmanRm.Location = New System.Drawing.Point(143, 250)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblInpmanRm.TabIndex = 17
        Me.lblInpmanRm.Text = "入力者略名"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(7, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(84, 247)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtInpman.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.Size = New System.Drawing.Size(55, 19)
        Me.txtInpman.TabIndex = 23
        Me.txtInpman.Text = "1234"
        '
        'lblNounyuTitle
        '
        Me.lblNounyuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuTitle.Location = New System.Drawing.Point(7, 93)
        Me.lblNounyuTitle.Name = "lblNounyuTitle"
        Me.lblNounyuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblNounyuTitle.TabIndex = 0
        Me.lblNounyuTitle.Text = "納入先"
        Me.lblNounyuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(215, 228)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTekiyouHukumu.TabIndex = 15
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'txtTekiyou
        '
        Me.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(84, 225)
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(126, 19)
        Me.txtTekiyou.TabIndex = 21
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(432, 159)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKenmeiTitle.TabIndex = 0
        Me.lblKenmeiTitle.Text = "件名"
        Me.lblKenmeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(643, 228)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblMemoHukumu.TabIndex = 13
        Me.lblMemoHukumu.Text = "を含む"
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemoTitle.Location = New System.Drawing.Point(432, 225)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblMemoTitle.TabIndex = 0
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(643, 162)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblKenmeiHukumu.TabIndex = 12
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(643, 206)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(49, 13)
        Me.Label70.TabIndex = 11
        Me.Label70.Text = "を含む"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(215, 206)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(49, 13)
        Me.Label66.TabIndex = 11
        Me.Label66.Text = "を含む"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(643, 184)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(49, 13)
        Me.Label69.TabIndex = 11
        Me.Label69.Text = "を含む"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(215, 184)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(49, 13)
        Me.Label64.TabIndex = 11
        Me.Label64.Text = "を含む"
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(643, 96)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 11
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(432, 203)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(77, 19)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "有効期限"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(7, 203)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(77, 19)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "納入場所"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(432, 181)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(77, 19)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "取引方法"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(7, 181)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 19)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "納入期限"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(432, 93)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblGotantouTitle.TabIndex = 0
        Me.lblGotantouTitle.Text = "先方担当者"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtYukoKigen
        '
        Me.txtYukoKigen.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtYukoKigen.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtYukoKigen.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtYukoKigen.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtYukoKigen.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYukoKigen.HighlightText = True
        Me.txtYukoKigen.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYukoKigen.Location = New System.Drawing.Point(510, 203)
        Me.txtYukoKigen.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtYukoKigen.Name = "txtYukoKigen"
        Me.txtYukoKigen.Size = New System.Drawing.Size(126, 19)
        Me.txtYukoKigen.TabIndex = 20
        Me.txtYukoKigen.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(510, 225)
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(126, 19)
        Me.txtMemo.TabIndex = 22
        '
        'txtNounyuBasyo
        '
        Me.txtNounyuBasyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuBasyo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuBasyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuBasyo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtNounyuBasyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuBasyo.HighlightText = True
        Me.txtNounyuBasyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuBasyo.Location = New System.Drawing.Point(84, 203)
        Me.txtNounyuBasyo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuBasyo.Name = "txtNounyuBasyo"
        Me.txtNounyuBasyo.Size = New System.Drawing.Size(126, 19)
        Me.txtNounyuBasyo.TabIndex = 19
        Me.txtNounyuBasyo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTorihiki
        '
        Me.txtTorihiki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTorihiki.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTorihiki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihiki.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtTorihiki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTorihiki.HighlightText = True
        Me.txtTorihiki.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTorihiki.Location = New System.Drawing.Point(510, 181)
        Me.txtTorihiki.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTorihiki.Name = "txtTorihiki"
        Me.txtTorihiki.Size = New System.Drawing.Size(126, 19)
        Me.txtTorihiki.TabIndex = 18
        Me.txtTorihiki.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(510, 159)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(126, 19)
        Me.txtKenmei.TabIndex = 16
        '
        'txtNounyuKigen
        '
        Me.txtNounyuKigen.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuKigen.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuKigen.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuKigen.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtNounyuKigen.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuKigen.HighlightText = True
        Me.txtNounyuKigen.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuKigen.Location = New System.Drawing.Point(84, 181)
        Me.txtNounyuKigen.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuKigen.Name = "txtNounyuKigen"
        Me.txtNounyuKigen.Size = New System.Drawing.Size(126, 19)
        Me.txtNounyuKigen.TabIndex = 17
        Me.txtNounyuKigen.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(7, 225)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 0
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(7, 247)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "入力者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(510, 93)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(126, 19)
        Me.txtGotantou.TabIndex = 10
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtMitNoFr
        '
        Me.txtMitNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMitNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMitNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtMitNoFr.BackColor = System.Drawing.Color.White
        Me.txtMitNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtMitNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtMitNoFr.Format = "Aa9"
        Me.txtMitNoFr.HighlightText = True
        Me.txtMitNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNoFr.Location = New System.Drawing.Point(84, 27)
        Me.txtMitNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoFr.Name = "txtMitNoFr"
        Me.txtMitNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtMitNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtMitNoFr.TabIndex = 3
        Me.txtMitNoFr.Text = "123456789"
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'txtMitNoTo
        '
        Me.txtMitNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMitNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMitNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtMitNoTo.BackColor = System.Drawing.Color.White
        Me.txtMitNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtMitNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtMitNoTo.Format = "Aa9"
        Me.txtMitNoTo.HighlightText = True
        Me.txtMitNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
    End Sub

End Class
