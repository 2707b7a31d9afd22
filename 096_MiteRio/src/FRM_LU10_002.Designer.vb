<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU10_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU10_002))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.lblNotice = New System.Windows.Forms.Label()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(544, 333)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(117, 27)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる(Esc)"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "請求先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskCd
        '
        Me.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd.Location = New System.Drawing.Point(70, 10)
        Me.lblTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(110, 19)
        Me.lblTokskCd.TabIndex = 1
        Me.lblTokskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskRm
        '
        Me.lblTokskRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm.Location = New System.Drawing.Point(180, 10)
        Me.lblTokskRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm.TabIndex = 2
        Me.lblTokskRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, "
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(10, 40)
        Me.spd1.Name = "spd1"
        Me.spd1.RetainSelectionBlock = False
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(647, 272)
        Me.spd1.TabIndex = 3
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 7
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.RowHeader.ColumnCount = 0
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 1).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.Cells.Get(0, 2).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.Cells.Get(0, 3).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.Cells.Get(0, 4).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.Cells.Get(0, 5).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.Cells.Get(0, 6).Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "締日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "前回請求額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "入金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "繰越金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "今回売上額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "内消費税額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "今回請求額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType3
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "締日"
        Me.spd1_Main.Columns.Get(0).Locked = True
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 90.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.DecimalSeparator = "."
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType1.NegativeRed = True
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Main.Columns.Get(1).CellType = CurrencyCellType1
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "前回請求額"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 90.0!
        CurrencyCellType2.DecimalPlaces = 0
        CurrencyCellType2.DecimalSeparator = "."
        CurrencyCellType2.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType2.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType2.NegativeRed = True
        CurrencyCellType2.Separator = ","
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        Me.spd1_Main.Columns.Get(2).CellType = CurrencyCellType2
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "入金額"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 90.0!
        CurrencyCellType3.DecimalPlaces = 0
        CurrencyCellType3.DecimalSeparator = "."
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType3.NegativeRed = True
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Main.Columns.Get(3).CellType = CurrencyCellType3
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "繰越金額"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 90.0!
        CurrencyCellType4.DecimalPlaces = 0
        CurrencyCellType4.DecimalSeparator = "."
        CurrencyCellType4.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType4.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType4.NegativeRed = True
        CurrencyCellType4.Separator = ","
        CurrencyCellType4.ShowCurrencySymbol = False
        CurrencyCellType4.ShowSeparator = True
        Me.spd1_Main.Columns.Get(4).CellType = CurrencyCellType4
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(4).Label = "今回売上額"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 90.0!
        CurrencyCellType5.DecimalPlaces = 0
        CurrencyCellType5.DecimalSeparator = "."
        CurrencyCellType5.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType5.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType5.NegativeRed = True
        CurrencyCellType5.Separator = ","
        CurrencyCellType5.ShowCurrencySymbol = False
        CurrencyCellType5.ShowSeparator = True
        Me.spd1_Main.Columns.Get(5).CellType = CurrencyCellType5
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(5).Label = "内消費税額"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 90.0!
        CurrencyCellType6.DecimalPlaces = 0
        CurrencyCellType6.DecimalSeparator = "."
        CurrencyCellType6.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        CurrencyCellType6.MinimumValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        CurrencyCellType6.NegativeRed = True
        CurrencyCellType6.Separator = ","
        CurrencyCellType6.ShowCurrencySymbol = False
        CurrencyCellType6.ShowSeparator = True
        Me.spd1_Main.Columns.Get(6).CellType = CurrencyCellType6
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(6).Label = "今回請求額"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 90.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = True
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Visible = False
        Me.spd1_Main.Rows.Default.Height = 21.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'lblNotice
        '
        Me.lblNotice.AutoSize = True
        Me.lblNotice.BackColor = System.Drawing.Color.Transparent
        Me.lblNotice.ForeColor = System.Drawing.Color.Blue
        Me.lblNotice.Location = New System.Drawing.Point(10, 325)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(385, 26)
        Me.lblNotice.TabIndex = 5
        Me.lblNotice.Text = "請求締切日以前の過去データより算出した金額です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（実際の締切有無には関係なく締日単位で算出しています）"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_LU10_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(664, 363)
        Me.Controls.Add(Me.lblNotice)
        Me.Controls.Add(Me.spd1)
        Me.Controls.Add(Me.lblTokskRm)
        Me.Controls.Add(Me.lblTokskCd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU10_002"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求締切処理－請求額参考"
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTokskCd As Label
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblNotice As Label
End Class
