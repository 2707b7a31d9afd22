<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceiptSelectForm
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
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceiptSelectForm))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnNone = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.grpKekka = New System.Windows.Forms.GroupBox()
        Me.pnlKekka_Spd = New System.Windows.Forms.Panel()
        Me.ResultSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlKekka_Bottom = New System.Windows.Forms.Panel()
        Me.lblUriGokei_Gaika = New System.Windows.Forms.Label()
        Me.lblUriGokei_Gaika_Title = New System.Windows.Forms.Label()
        Me.lblUriGokei_Yen = New System.Windows.Forms.Label()
        Me.lblUriGokei_Yen_Title = New System.Windows.Forms.Label()
        Me.pnlKekka_Top = New System.Windows.Forms.Panel()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.grpJoken = New System.Windows.Forms.GroupBox()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.CurrencyCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTuka_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BillingCodeLabel = New System.Windows.Forms.Label()
        Me.BillingNameLabel2 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtDenYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDenYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BillingNameLabel1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SearchWorker = New System.ComponentModel.BackgroundWorker()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKekka.SuspendLayout()
        Me.pnlKekka_Spd.SuspendLayout()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKekka_Bottom.SuspendLayout()
        Me.pnlKekka_Top.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        CType(Me.CurrencyCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 7
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnAll, 2, 0)
        Me.tlpFoot.Controls.Add(Me.btnNone, 3, 0)
        Me.tlpFoot.Controls.Add(Me.btnOk, 5, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 6, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 409)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(934, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnAll
        '
        Me.btnAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAll.ForeColor = System.Drawing.Color.White
        Me.btnAll.Location = New System.Drawing.Point(151, 3)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(117, 27)
        Me.btnAll.TabIndex = 2
        Me.btnAll.Text = "全選択(Alt+A)"
        Me.btnAll.UseVisualStyleBackColor = False
        '
        'btnNone
        '
        Me.btnNone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNone.ForeColor = System.Drawing.Color.White
        Me.btnNone.Location = New System.Drawing.Point(275, 3)
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(117, 27)
        Me.btnNone.TabIndex = 3
        Me.btnNone.Text = "全解除(Alt+C)"
        Me.btnNone.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(689, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(813, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(934, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(830, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKekka)
        Me.pnl1.Controls.Add(Me.grpJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(934, 387)
        Me.pnl1.TabIndex = 1
        '
        'grpKekka
        '
        Me.grpKekka.Controls.Add(Me.pnlKekka_Spd)
        Me.grpKekka.Controls.Add(Me.pnlKekka_Bottom)
        Me.grpKekka.Controls.Add(Me.pnlKekka_Top)
        Me.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKekka.Location = New System.Drawing.Point(0, 86)
        Me.grpKekka.Name = "grpKekka"
        Me.grpKekka.Size = New System.Drawing.Size(934, 301)
        Me.grpKekka.TabIndex = 2
        Me.grpKekka.TabStop = False
        Me.grpKekka.Text = "検索結果"
        '
        'pnlKekka_Spd
        '
        Me.pnlKekka_Spd.Controls.Add(Me.ResultSpread)
        Me.pnlKekka_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKekka_Spd.Location = New System.Drawing.Point(3, 39)
        Me.pnlKekka_Spd.Name = "pnlKekka_Spd"
        Me.pnlKekka_Spd.Size = New System.Drawing.Size(928, 214)
        Me.pnlKekka_Spd.TabIndex = 1
        '
        'ResultSpread
        '
        Me.ResultSpread.AccessibleDescription = "ResultSpread, Main, Row 0, Column 0, "
        Me.ResultSpread.AllowUserZoom = False
        Me.ResultSpread.AutoClipboard = False
        Me.ResultSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ResultSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultSpread.Location = New System.Drawing.Point(0, 0)
        Me.ResultSpread.Name = "ResultSpread"
        Me.ResultSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.ResultSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.ResultSpread.Size = New System.Drawing.Size(928, 214)
        Me.ResultSpread.TabIndex = 99
        Me.ResultSpread.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ResultSpread.SetViewportLeftColumn(0, 0, 4)
        Me.ResultSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 48
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = 9999999999D
        Me.spd1_Main.Cells.Get(0, 4).Value = "XXX"
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).Value = 9999.9999D
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 6).Value = 9999999.9999D
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 7).Value = 999
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "消込"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "売上日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "売上額(円)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "通貨"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "レート"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "売上額(外貨)"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "明細行数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "１行目商品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType1
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "消込"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 40.0!
        Me.spd1_Main.Columns.Get(1).CellType = TextCellType2
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "伝票No"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 75.0!
        Me.spd1_Main.Columns.Get(2).CellType = TextCellType3
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Label = "売上日"
        Me.spd1_Main.Columns.Get(2).Locked = True
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 90.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.MaximumValue = 9999999999D
        CurrencyCellType1.MinimumValue = -9999999999D
        CurrencyCellType1.NegativeRed = True
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Main.Columns.Get(3).CellType = CurrencyCellType1
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "売上額(円)"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 100.0!
        Me.spd1_Main.Columns.Get(4).CellType = TextCellType4
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(4).Label = "通貨"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 40.0!
        CurrencyCellType2.DecimalPlaces = 4
        CurrencyCellType2.MaximumValue = 9999999999.9999D
        CurrencyCellType2.MinimumValue = -9999999999.9999D
        CurrencyCellType2.NegativeRed = True
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        Me.spd1_Main.Columns.Get(5).CellType = CurrencyCellType2
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(5).Label = "レート"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 80.0!
        CurrencyCellType3.DecimalPlaces = 4
        CurrencyCellType3.MaximumValue = 9999999999.9999D
        CurrencyCellType3.MinimumValue = -9999999999.9999D
        CurrencyCellType3.NegativeRed = True
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Main.Columns.Get(6).CellType = CurrencyCellType3
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(6).Label = "売上額(外貨)"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 106.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(7).Label = "明細行数"
        Me.spd1_Main.Columns.Get(7).Locked = True
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 65.0!
        Me.spd1_Main.Columns.Get(8).CellType = TextCellType5
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(8).Label = "１行目商品名"
        Me.spd1_Main.Columns.Get(8).Locked = True
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 280.0!
        Me.spd1_Main.Columns.Get(9).Locked = True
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
        Me.spd1_Main.FrozenColumnCount = 4
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3"
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Default.Height = 21.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKekka_Bottom
        '
        Me.pnlKekka_Bottom.Controls.Add(Me.lblUriGokei_Gaika)
        Me.pnlKekka_Bottom.Controls.Add(Me.lblUriGokei_Gaika_Title)
        Me.pnlKekka_Bottom.Controls.Add(Me.lblUriGokei_Yen)
        Me.pnlKekka_Bottom.Controls.Add(Me.lblUriGokei_Yen_Title)
        Me.pnlKekka_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlKekka_Bottom.Location = New System.Drawing.Point(3, 253)
        Me.pnlKekka_Bottom.Name = "pnlKekka_Bottom"
        Me.pnlKekka_Bottom.Size = New System.Drawing.Size(928, 45)
        Me.pnlKekka_Bottom.TabIndex = 2
        '
        'lblUriGokei_Gaika
        '
        Me.lblUriGokei_Gaika.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUriGokei_Gaika.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriGokei_Gaika.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Gaika.Location = New System.Drawing.Point(360, 13)
        Me.lblUriGokei_Gaika.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Gaika.Name = "lblUriGokei_Gaika"
        Me.lblUriGokei_Gaika.Size = New System.Drawing.Size(110, 19)
        Me.lblUriGokei_Gaika.TabIndex = 3
        Me.lblUriGokei_Gaika.Text = "9,999,999,999"
        Me.lblUriGokei_Gaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUriGokei_Gaika_Title
        '
        Me.lblUriGokei_Gaika_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriGokei_Gaika_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriGokei_Gaika_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Gaika_Title.Location = New System.Drawing.Point(255, 13)
        Me.lblUriGokei_Gaika_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Gaika_Title.Name = "lblUriGokei_Gaika_Title"
        Me.lblUriGokei_Gaika_Title.Size = New System.Drawing.Size(105, 19)
        Me.lblUriGokei_Gaika_Title.TabIndex = 2
        Me.lblUriGokei_Gaika_Title.Text = "売上合計(外貨)"
        Me.lblUriGokei_Gaika_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUriGokei_Yen
        '
        Me.lblUriGokei_Yen.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblUriGokei_Yen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUriGokei_Yen.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Yen.Location = New System.Drawing.Point(140, 13)
        Me.lblUriGokei_Yen.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Yen.Name = "lblUriGokei_Yen"
        Me.lblUriGokei_Yen.Size = New System.Drawing.Size(110, 19)
        Me.lblUriGokei_Yen.TabIndex = 1
        Me.lblUriGokei_Yen.Text = "9,999,999,999"
        Me.lblUriGokei_Yen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUriGokei_Yen_Title
        '
        Me.lblUriGokei_Yen_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriGokei_Yen_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUriGokei_Yen_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriGokei_Yen_Title.Location = New System.Drawing.Point(35, 13)
        Me.lblUriGokei_Yen_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriGokei_Yen_Title.Name = "lblUriGokei_Yen_Title"
        Me.lblUriGokei_Yen_Title.Size = New System.Drawing.Size(105, 19)
        Me.lblUriGokei_Yen_Title.TabIndex = 0
        Me.lblUriGokei_Yen_Title.Text = "売上合計(円)"
        Me.lblUriGokei_Yen_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKekka_Top
        '
        Me.pnlKekka_Top.Controls.Add(Me.NoticeLabel)
        Me.pnlKekka_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKekka_Top.Location = New System.Drawing.Point(3, 16)
        Me.pnlKekka_Top.Name = "pnlKekka_Top"
        Me.pnlKekka_Top.Size = New System.Drawing.Size(928, 23)
        Me.pnlKekka_Top.TabIndex = 0
        '
        'NoticeLabel
        '
        Me.NoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel.ForeColor = System.Drawing.Color.Black
        Me.NoticeLabel.Location = New System.Drawing.Point(6, 1)
        Me.NoticeLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(270, 19)
        Me.NoticeLabel.TabIndex = 0
        Me.NoticeLabel.Text = "入金された売上伝票を選択してください"
        Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpJoken
        '
        Me.grpJoken.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken.Controls.Add(Me.pnlJoken)
        Me.grpJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(934, 86)
        Me.grpJoken.TabIndex = 1
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.CurrencyCombo)
        Me.pnlJoken.Controls.Add(Me.lblTuka_Title)
        Me.pnlJoken.Controls.Add(Me.lblTanRm)
        Me.pnlJoken.Controls.Add(Me.txtTanCd)
        Me.pnlJoken.Controls.Add(Me.Label5)
        Me.pnlJoken.Controls.Add(Me.BillingCodeLabel)
        Me.pnlJoken.Controls.Add(Me.BillingNameLabel2)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_To)
        Me.pnlJoken.Controls.Add(Me.Label6)
        Me.pnlJoken.Controls.Add(Me.txtDenYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.Label3)
        Me.pnlJoken.Controls.Add(Me.BillingNameLabel1)
        Me.pnlJoken.Controls.Add(Me.Label1)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(928, 67)
        Me.pnlJoken.TabIndex = 0
        '
        'CurrencyCombo
        '
        Me.CurrencyCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.CurrencyCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.CurrencyCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrencyCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.CurrencyCombo.DropDown.AllowResize = False
        Me.CurrencyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CurrencyCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.CurrencyCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.CurrencyCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CurrencyCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.CurrencyCombo.ListHeaderPane.Visible = False
        Me.CurrencyCombo.Location = New System.Drawing.Point(575, 43)
        Me.CurrencyCombo.Name = "CurrencyCombo"
        Me.CurrencyCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CurrencyCombo.Size = New System.Drawing.Size(45, 19)
        Me.CurrencyCombo.Spin.Wrap = False
        Me.CurrencyCombo.TabIndex = 12
        '
        'lblTuka_Title
        '
        Me.lblTuka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTuka_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTuka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTuka_Title.Location = New System.Drawing.Point(535, 43)
        Me.lblTuka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTuka_Title.Name = "lblTuka_Title"
        Me.lblTuka_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblTuka_Title.TabIndex = 11
        Me.lblTuka_Title.Text = "通貨"
        Me.lblTuka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(450, 43)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 10
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(395, 43)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 9
        Me.txtTanCd.Text = "XXXX"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(315, 43)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "売上担当者"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BillingCodeLabel
        '
        Me.BillingCodeLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BillingCodeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BillingCodeLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BillingCodeLabel.ForeColor = System.Drawing.Color.Black
        Me.BillingCodeLabel.Location = New System.Drawing.Point(86, 1)
        Me.BillingCodeLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.BillingCodeLabel.Name = "BillingCodeLabel"
        Me.BillingCodeLabel.Size = New System.Drawing.Size(110, 19)
        Me.BillingCodeLabel.TabIndex = 1
        Me.BillingCodeLabel.Text = "XXXXQXXXXQXXXX"
        Me.BillingCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BillingNameLabel2
        '
        Me.BillingNameLabel2.BackColor = System.Drawing.Color.Transparent
        Me.BillingNameLabel2.ForeColor = System.Drawing.Color.Black
        Me.BillingNameLabel2.Location = New System.Drawing.Point(196, 22)
        Me.BillingNameLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BillingNameLabel2.Name = "BillingNameLabel2"
        Me.BillingNameLabel2.Size = New System.Drawing.Size(570, 19)
        Me.BillingNameLabel2.TabIndex = 3
        Me.BillingNameLabel2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.BillingNameLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(830, 41)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(95, 22)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtDenYmd_To
        '
        Me.txtDenYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtDenYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_To.Location = New System.Drawing.Point(211, 43)
        Me.txtDenYmd_To.Name = "txtDenYmd_To"
        Me.txtDenYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmd_To.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_To.orgMinValue = "0001/01/01"
        Me.txtDenYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd_To.TabIndex = 7
        Me.txtDenYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(187, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 21)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_Fr
        '
        Me.txtDenYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.Whole
        Me.txtDenYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_Fr.Location = New System.Drawing.Point(86, 43)
        Me.txtDenYmd_Fr.Name = "txtDenYmd_Fr"
        Me.txtDenYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtDenYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd_Fr.TabIndex = 5
        Me.txtDenYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "売上日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BillingNameLabel1
        '
        Me.BillingNameLabel1.BackColor = System.Drawing.Color.Transparent
        Me.BillingNameLabel1.ForeColor = System.Drawing.Color.Black
        Me.BillingNameLabel1.Location = New System.Drawing.Point(196, 1)
        Me.BillingNameLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BillingNameLabel1.Name = "BillingNameLabel1"
        Me.BillingNameLabel1.Size = New System.Drawing.Size(570, 19)
        Me.BillingNameLabel1.TabIndex = 2
        Me.BillingNameLabel1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.BillingNameLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "請求先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReceiptSelectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(934, 443)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(750, 480)
        Me.Name = "ReceiptSelectForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "入金入力 - 売上伝票指定"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKekka.ResumeLayout(False)
        Me.pnlKekka_Spd.ResumeLayout(False)
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKekka_Bottom.ResumeLayout(False)
        Me.pnlKekka_Top.ResumeLayout(False)
        Me.grpJoken.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        CType(Me.CurrencyCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BillingNameLabel1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As Ctl_GcColorDate
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents btnNone As System.Windows.Forms.Button
    Friend WithEvents grpKekka As System.Windows.Forms.GroupBox
    Friend WithEvents SearchWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents CurrencyCombo As Ctl_GcColorCombo
    Friend WithEvents lblTuka_Title As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BillingCodeLabel As System.Windows.Forms.Label
    Friend WithEvents BillingNameLabel2 As System.Windows.Forms.Label
    Friend WithEvents pnlKekka_Spd As System.Windows.Forms.Panel
    Friend WithEvents pnlKekka_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnlKekka_Top As System.Windows.Forms.Panel
    Friend WithEvents ResultSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblUriGokei_Gaika As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Gaika_Title As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Yen As System.Windows.Forms.Label
    Friend WithEvents lblUriGokei_Yen_Title As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
End Class
