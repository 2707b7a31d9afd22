<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D36_003
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D36_003))
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.pnlDenpyo_Spd = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.lblKesiRui = New System.Windows.Forms.Label()
        Me.lblKesiRui_Title = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblHin = New System.Windows.Forms.Label()
        Me.lblSirKin_Title = New System.Windows.Forms.Label()
        Me.lblSirKin = New System.Windows.Forms.Label()
        Me.lblSirTanka = New System.Windows.Forms.Label()
        Me.lblSirTanka_Title = New System.Windows.Forms.Label()
        Me.lblSirSur_Title = New System.Windows.Forms.Label()
        Me.lblSirSur = New System.Windows.Forms.Label()
        Me.lblSirskNm = New System.Windows.Forms.Label()
        Me.lblSirZeirit = New System.Windows.Forms.Label()
        Me.lblSirZeirit_Title = New System.Windows.Forms.Label()
        Me.lblSirKazeiRm_Title = New System.Windows.Forms.Label()
        Me.lblSirKazeiRm = New System.Windows.Forms.Label()
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlDenpyo_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRight.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 279)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(584, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(463, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "閉じる(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(584, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(480, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlDenpyo_Spd)
        Me.pnl1.Controls.Add(Me.pnlRight)
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(584, 257)
        Me.pnl1.TabIndex = 1
        '
        'pnlDenpyo_Spd
        '
        Me.pnlDenpyo_Spd.Controls.Add(Me.spd1)
        Me.pnlDenpyo_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDenpyo_Spd.Location = New System.Drawing.Point(0, 91)
        Me.pnlDenpyo_Spd.Name = "pnlDenpyo_Spd"
        Me.pnlDenpyo_Spd.Size = New System.Drawing.Size(444, 166)
        Me.pnlDenpyo_Spd.TabIndex = 1
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, "
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(444, 166)
        Me.spd1.TabIndex = 8
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 50
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).Value = New Date(2009, 1, 1, 0, 0, 0, 0)
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CType(Me.spd1_Main.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd1_Main.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "支払伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "支払日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "消込履歴額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        CType(Me.spd1_Main.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType1
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "支払伝票No"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 90.0!
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2009, 10, 19, 7, 2, 9, 0)
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2009, 10, 19, 7, 2, 9, 0)
        DateTimeCellType1.UserDefinedFormat = "yyyy/MM/dd"
        Me.spd1_Main.Columns.Get(1).CellType = DateTimeCellType1
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Label = "支払日"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 90.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Main.Columns.Get(2).CellType = CurrencyCellType1
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = "消込履歴額"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 110.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = True
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'pnlRight
        '
        Me.pnlRight.Controls.Add(Me.lblKesiRui)
        Me.pnlRight.Controls.Add(Me.lblKesiRui_Title)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(444, 91)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(140, 166)
        Me.pnlRight.TabIndex = 2
        '
        'lblKesiRui
        '
        Me.lblKesiRui.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKesiRui.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKesiRui.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKesiRui.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKesiRui.ForeColor = System.Drawing.Color.Black
        Me.lblKesiRui.Location = New System.Drawing.Point(15, 127)
        Me.lblKesiRui.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblKesiRui.Name = "lblKesiRui"
        Me.lblKesiRui.Size = New System.Drawing.Size(110, 19)
        Me.lblKesiRui.TabIndex = 1
        Me.lblKesiRui.Text = "9,999,999,999"
        Me.lblKesiRui.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKesiRui_Title
        '
        Me.lblKesiRui_Title.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKesiRui_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKesiRui_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKesiRui_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKesiRui_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKesiRui_Title.Location = New System.Drawing.Point(15, 108)
        Me.lblKesiRui_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblKesiRui_Title.Name = "lblKesiRui_Title"
        Me.lblKesiRui_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblKesiRui_Title.TabIndex = 0
        Me.lblKesiRui_Title.Text = "消込履歴額計"
        Me.lblKesiRui_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.lblSirZeirit)
        Me.pnlHeader.Controls.Add(Me.lblSirZeirit_Title)
        Me.pnlHeader.Controls.Add(Me.lblSirKazeiRm_Title)
        Me.pnlHeader.Controls.Add(Me.lblSirKazeiRm)
        Me.pnlHeader.Controls.Add(Me.lblHin)
        Me.pnlHeader.Controls.Add(Me.lblSirKin_Title)
        Me.pnlHeader.Controls.Add(Me.lblSirKin)
        Me.pnlHeader.Controls.Add(Me.lblSirTanka)
        Me.pnlHeader.Controls.Add(Me.lblSirTanka_Title)
        Me.pnlHeader.Controls.Add(Me.lblSirSur_Title)
        Me.pnlHeader.Controls.Add(Me.lblSirSur)
        Me.pnlHeader.Controls.Add(Me.lblSirskNm)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(584, 91)
        Me.pnlHeader.TabIndex = 0
        '
        'lblHin
        '
        Me.lblHin.ForeColor = System.Drawing.Color.Black
        Me.lblHin.Location = New System.Drawing.Point(5, 22)
        Me.lblHin.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHin.Name = "lblHin"
        Me.lblHin.Size = New System.Drawing.Size(575, 19)
        Me.lblHin.TabIndex = 1
        Me.lblHin.Text = "XXXXQXXXXQXXXXQ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirKin_Title
        '
        Me.lblSirKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirKin_Title.Location = New System.Drawing.Point(375, 43)
        Me.lblSirKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirKin_Title.Name = "lblSirKin_Title"
        Me.lblSirKin_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSirKin_Title.TabIndex = 6
        Me.lblSirKin_Title.Text = "仕入金額"
        Me.lblSirKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirKin
        '
        Me.lblSirKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirKin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirKin.ForeColor = System.Drawing.Color.Black
        Me.lblSirKin.Location = New System.Drawing.Point(455, 43)
        Me.lblSirKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirKin.Name = "lblSirKin"
        Me.lblSirKin.Size = New System.Drawing.Size(110, 19)
        Me.lblSirKin.TabIndex = 7
        Me.lblSirKin.Text = "9,999,999,999"
        Me.lblSirKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirTanka
        '
        Me.lblSirTanka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirTanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirTanka.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirTanka.ForeColor = System.Drawing.Color.Black
        Me.lblSirTanka.Location = New System.Drawing.Point(255, 43)
        Me.lblSirTanka.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirTanka.Name = "lblSirTanka"
        Me.lblSirTanka.Size = New System.Drawing.Size(115, 19)
        Me.lblSirTanka.TabIndex = 5
        Me.lblSirTanka.Text = "9,999,999.9999"
        Me.lblSirTanka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirTanka_Title
        '
        Me.lblSirTanka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirTanka_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirTanka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirTanka_Title.Location = New System.Drawing.Point(205, 43)
        Me.lblSirTanka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirTanka_Title.Name = "lblSirTanka_Title"
        Me.lblSirTanka_Title.Size = New System.Drawing.Size(50, 19)
        Me.lblSirTanka_Title.TabIndex = 4
        Me.lblSirTanka_Title.Text = "単価"
        Me.lblSirTanka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirSur_Title
        '
        Me.lblSirSur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirSur_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirSur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirSur_Title.Location = New System.Drawing.Point(5, 43)
        Me.lblSirSur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirSur_Title.Name = "lblSirSur_Title"
        Me.lblSirSur_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSirSur_Title.TabIndex = 2
        Me.lblSirSur_Title.Text = "仕入数量"
        Me.lblSirSur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirSur
        '
        Me.lblSirSur.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirSur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirSur.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirSur.ForeColor = System.Drawing.Color.Black
        Me.lblSirSur.Location = New System.Drawing.Point(85, 43)
        Me.lblSirSur.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirSur.Name = "lblSirSur"
        Me.lblSirSur.Size = New System.Drawing.Size(115, 19)
        Me.lblSirSur.TabIndex = 3
        Me.lblSirSur.Text = "9,999,999.9999"
        Me.lblSirSur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirskNm
        '
        Me.lblSirskNm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm.Location = New System.Drawing.Point(5, 1)
        Me.lblSirskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm.Name = "lblSirskNm"
        Me.lblSirskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblSirskNm.TabIndex = 0
        Me.lblSirskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirZeirit
        '
        Me.lblSirZeirit.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirZeirit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirZeirit.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirZeirit.ForeColor = System.Drawing.Color.Black
        Me.lblSirZeirit.Location = New System.Drawing.Point(255, 66)
        Me.lblSirZeirit.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirZeirit.Name = "lblSirZeirit"
        Me.lblSirZeirit.Size = New System.Drawing.Size(115, 19)
        Me.lblSirZeirit.TabIndex = 11
        Me.lblSirZeirit.Text = "999"
        Me.lblSirZeirit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSirZeirit_Title
        '
        Me.lblSirZeirit_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirZeirit_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirZeirit_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirZeirit_Title.Location = New System.Drawing.Point(205, 66)
        Me.lblSirZeirit_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirZeirit_Title.Name = "lblSirZeirit_Title"
        Me.lblSirZeirit_Title.Size = New System.Drawing.Size(50, 19)
        Me.lblSirZeirit_Title.TabIndex = 10
        Me.lblSirZeirit_Title.Text = "税率"
        Me.lblSirZeirit_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirKazeiRm_Title
        '
        Me.lblSirKazeiRm_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirKazeiRm_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirKazeiRm_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirKazeiRm_Title.Location = New System.Drawing.Point(5, 66)
        Me.lblSirKazeiRm_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirKazeiRm_Title.Name = "lblSirKazeiRm_Title"
        Me.lblSirKazeiRm_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblSirKazeiRm_Title.TabIndex = 8
        Me.lblSirKazeiRm_Title.Text = "税区分"
        Me.lblSirKazeiRm_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirKazeiRm
        '
        Me.lblSirKazeiRm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirKazeiRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirKazeiRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.lblSirKazeiRm.Location = New System.Drawing.Point(85, 66)
        Me.lblSirKazeiRm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSirKazeiRm.Name = "lblSirKazeiRm"
        Me.lblSirKazeiRm.Size = New System.Drawing.Size(115, 19)
        Me.lblSirKazeiRm.TabIndex = 9
        Me.lblSirKazeiRm.Text = "ＫＫ"
        Me.lblSirKazeiRm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FRM_D36_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 313)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(499, 230)
        Me.Name = "FRM_D36_003"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "個別支払消込 - 明細消込履歴"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlDenpyo_Spd.ResumeLayout(False)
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
        Me.pnlRight.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblKesiRui As System.Windows.Forms.Label
    Friend WithEvents lblKesiRui_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm As System.Windows.Forms.Label
    Friend WithEvents lblSirSur As System.Windows.Forms.Label
    Friend WithEvents pnlDenpyo_Spd As System.Windows.Forms.Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSirSur_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirTanka_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirKin As System.Windows.Forms.Label
    Friend WithEvents lblSirTanka As System.Windows.Forms.Label
    Friend WithEvents lblHin As System.Windows.Forms.Label
    Friend WithEvents lblSirZeirit As System.Windows.Forms.Label
    Friend WithEvents lblSirZeirit_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirKazeiRm_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirKazeiRm As System.Windows.Forms.Label
End Class
