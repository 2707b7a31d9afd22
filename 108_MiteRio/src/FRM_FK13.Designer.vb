<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK13
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK13))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblHinNm1 = New System.Windows.Forms.Label()
        Me.lblHinCd = New System.Windows.Forms.Label()
        Me.lblHin_Title = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.pnlSpd = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSpd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 4
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpFoot.Controls.Add(Me.lblNotice, 0, 0)
        Me.tlpFoot.Controls.Add(Me.btnSelect, 2, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 3, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 305)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(867, 34)
        Me.tlpFoot.TabIndex = 2
        '
        'lblNotice
        '
        Me.lblNotice.AutoSize = True
        Me.lblNotice.BackColor = System.Drawing.Color.Transparent
        Me.lblNotice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNotice.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNotice.ForeColor = System.Drawing.Color.Black
        Me.lblNotice.Location = New System.Drawing.Point(0, 1)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(464, 32)
        Me.lblNotice.TabIndex = 0
        Me.lblNotice.Text = " ※ 有効在庫 ＝ 実在庫 ＋ 入荷予定 － 出荷予定 で表示しています。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Location = New System.Drawing.Point(652, 3)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(100, 27)
        Me.btnSelect.TabIndex = 2
        Me.btnSelect.Text = "選択(Enter)"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(762, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.lblJigyouRm)
        Me.pnlTitle.Controls.Add(Me.lblJigyou_Title)
        Me.pnlTitle.Controls.Add(Me.lblHinNm1)
        Me.pnlTitle.Controls.Add(Me.lblHinCd)
        Me.pnlTitle.Controls.Add(Me.lblHin_Title)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(867, 40)
        Me.pnlTitle.TabIndex = 0
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(767, 10)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 77
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(697, 10)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblJigyou_Title.TabIndex = 76
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm1
        '
        Me.lblHinNm1.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm1.Location = New System.Drawing.Point(195, 10)
        Me.lblHinNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinNm1.Name = "lblHinNm1"
        Me.lblHinNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblHinNm1.TabIndex = 75
        Me.lblHinNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinCd
        '
        Me.lblHinCd.ForeColor = System.Drawing.Color.Black
        Me.lblHinCd.Location = New System.Drawing.Point(85, 10)
        Me.lblHinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinCd.Name = "lblHinCd"
        Me.lblHinCd.Size = New System.Drawing.Size(110, 19)
        Me.lblHinCd.TabIndex = 74
        Me.lblHinCd.Text = "XXXXQXXXXQXXXX"
        Me.lblHinCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHin_Title
        '
        Me.lblHin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHin_Title.Location = New System.Drawing.Point(5, 10)
        Me.lblHin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHin_Title.Name = "lblHin_Title"
        Me.lblHin_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblHin_Title.TabIndex = 73
        Me.lblHin_Title.Text = "商品"
        Me.lblHin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl1
        '
        Me.pnl1.BackColor = System.Drawing.Color.Transparent
        Me.pnl1.Controls.Add(Me.pnlSpd)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 40)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(867, 265)
        Me.pnl1.TabIndex = 1
        '
        'pnlSpd
        '
        Me.pnlSpd.Controls.Add(Me.spd1)
        Me.pnlSpd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSpd.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpd.Name = "pnlSpd"
        Me.pnlSpd.Size = New System.Drawing.Size(867, 265)
        Me.pnlSpd.TabIndex = 5
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, XXXX"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.Transparent
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(5, 6)
        Me.spd1.Name = "spd1"
        Me.spd1.RetainSelectionBlock = False
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(857, 254)
        Me.spd1.TabIndex = 19
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 48
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXXX"
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 2).Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        Me.spd1_Main.Cells.Get(0, 3).Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        Me.spd1_Main.Cells.Get(0, 4).Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        Me.spd1_Main.Cells.Get(0, 5).Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        Me.spd1_Main.Cells.Get(0, 6).Value = New Decimal(New Integer() {1215752191, 23, 0, 262144})
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 8).Value = "XX"
        Me.spd1_Main.Cells.Get(0, 9).Value = 0
        Me.spd1_Main.Cells.Get(49, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.Cells.Get(49, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.Cells.Get(49, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(49, 1).Value = "合計"
        Me.spd1_Main.Cells.Get(49, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(49, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.Cells.Get(49, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.Cells.Get(49, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        CType(Me.spd1_Main.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "倉庫コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "実在庫数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "入荷予定数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "出荷予定数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "有効在庫数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "総入荷予定数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "事業所"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "事業所CD"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "選択可否"
        CType(Me.spd1_Main.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        CType(Me.spd1_Main.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType2
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(0).Label = "倉庫コード"
        Me.spd1_Main.Columns.Get(0).Locked = True
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 105.0!
        Me.spd1_Main.Columns.Get(1).CellType = TextCellType1
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(1).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 75.0!
        CurrencyCellType3.DecimalPlaces = 4
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        CurrencyCellType3.NegativeRed = True
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Main.Columns.Get(2).CellType = CurrencyCellType3
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "実在庫数量"
        Me.spd1_Main.Columns.Get(2).Locked = True
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 110.0!
        CurrencyCellType4.DecimalPlaces = 4
        CurrencyCellType4.MaximumValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        CurrencyCellType4.MinimumValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        CurrencyCellType4.NegativeRed = True
        CurrencyCellType4.ShowCurrencySymbol = False
        CurrencyCellType4.ShowSeparator = True
        Me.spd1_Main.Columns.Get(3).CellType = CurrencyCellType4
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "入荷予定数量"
        Me.spd1_Main.Columns.Get(3).Locked = True
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 110.0!
        CurrencyCellType5.DecimalPlaces = 4
        CurrencyCellType5.MaximumValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        CurrencyCellType5.MinimumValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        CurrencyCellType5.NegativeRed = True
        CurrencyCellType5.ShowCurrencySymbol = False
        CurrencyCellType5.ShowSeparator = True
        Me.spd1_Main.Columns.Get(4).CellType = CurrencyCellType5
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(4).Label = "出荷予定数量"
        Me.spd1_Main.Columns.Get(4).Locked = True
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 110.0!
        CurrencyCellType6.DecimalPlaces = 4
        CurrencyCellType6.MaximumValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        CurrencyCellType6.MinimumValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        CurrencyCellType6.NegativeRed = True
        CurrencyCellType6.ShowCurrencySymbol = False
        CurrencyCellType6.ShowSeparator = True
        Me.spd1_Main.Columns.Get(5).CellType = CurrencyCellType6
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(5).Label = "有効在庫数量"
        Me.spd1_Main.Columns.Get(5).Locked = True
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 110.0!
        CurrencyCellType7.DecimalPlaces = 4
        CurrencyCellType7.MaximumValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        CurrencyCellType7.MinimumValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        CurrencyCellType7.NegativeRed = True
        CurrencyCellType7.ShowCurrencySymbol = False
        CurrencyCellType7.ShowSeparator = True
        Me.spd1_Main.Columns.Get(6).CellType = CurrencyCellType7
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(6).Label = "総入荷予定数量"
        Me.spd1_Main.Columns.Get(6).Locked = True
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 110.0!
        Me.spd1_Main.Columns.Get(7).CellType = TextCellType3
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(7).Label = "事業所"
        Me.spd1_Main.Columns.Get(7).Locked = True
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 75.0!
        Me.spd1_Main.Columns.Get(8).CellType = TextCellType4
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(8).Label = "事業所CD"
        Me.spd1_Main.Columns.Get(8).Locked = True
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 75.0!
        NumberCellType1.DecimalPlaces = 0
        Me.spd1_Main.Columns.Get(9).CellType = NumberCellType1
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Label = "選択可否"
        Me.spd1_Main.Columns.Get(9).Locked = True
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 73.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.FrozenTrailingRowCount = 1
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3"
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).Resizable = False
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.On
        CType(Me.spd1_Main.Rows.Default, FarPoint.Win.Spread.Row).Height = 21.0!
        CType(Me.spd1_Main.Rows.Default, FarPoint.Win.Spread.Row).Resizable = False
        Me.spd1_Main.Rows.Get(49).BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'FRM_FK13
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(867, 339)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.tlpFoot)
        Me.Controls.Add(Me.pnlTitle)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK13"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "倉庫別在庫一覧"
        Me.tlpFoot.ResumeLayout(False)
        Me.tlpFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlSpd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents lblHin_Title As System.Windows.Forms.Label
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents lblHinCd As System.Windows.Forms.Label
    Friend WithEvents lblHinNm1 As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSpd As System.Windows.Forms.Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
End Class
