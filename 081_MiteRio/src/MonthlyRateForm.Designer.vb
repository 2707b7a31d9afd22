<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthlyRateForm
    Inherits MiteRio.FRM_COM01_001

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
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateYearDisplayField1 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField1 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim DateMonthField1 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle4 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthlyRateForm))
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.ListSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.txtYm = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.HistorySpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTuka = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlItiranBody = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        CType(Me.txtYm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        CType(Me.HistorySpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlItiranBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 2
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "月別レート登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiranBody)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 113)
        Me.pnl1.Size = New System.Drawing.Size(896, 258)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtDummy)
        Me.pnlItiran.Controls.Add(Me.ListSpread)
        Me.pnlItiran.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlItiran.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(424, 172)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(154, 117)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetMaxOrMin
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {99999999, 0, 0, 262144})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {99999999, 0, 0, -2147221504})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranNum}, New String() {"SwitchDropDown"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Visible = False
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(143, 26)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 9
        Me.txtDummy.Text = "ダミ－"
        '
        'ListSpread
        '
        Me.ListSpread.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0, 123"
        Me.ListSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.ListSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ListSpread.Location = New System.Drawing.Point(12, 68)
        Me.ListSpread.Name = "ListSpread"
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.Locked = True
        NamedStyle2.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.ListSpread.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.ListSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.ListSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.ListSpread.Size = New System.Drawing.Size(325, 356)
        Me.ListSpread.TabIndex = 8
        Me.ListSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.ListSpread.SetViewportLeftColumn(0, 0, 3)
        Me.ListSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 492
        Me.spd1_Sheet1.RowCount = 1
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Sheet1.Cells.Get(0, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 0).ParseFormatString = "E"
        Me.spd1_Sheet1.Cells.Get(0, 0).StyleName = "styText"
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "123"
        Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = 123456789
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = 123456789
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "通貨"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "通貨名（非表示）"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "今月レート"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "前月レート"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spd1_Sheet1.Columns.Get(0).Label = "通貨"
        Me.spd1_Sheet1.Columns.Get(0).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "今月レート"
        Me.spd1_Sheet1.Columns.Get(2).Width = 106.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "前月レート"
        Me.spd1_Sheet1.Columns.Get(3).Width = 106.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FrozenColumnCount = 3
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ImeComp
        '
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.txtYm)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.btnHyoji)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 66)
        Me.pnlItiranHead.TabIndex = 0
        '
        'txtYm
        '
        Me.txtYm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtYm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateLiteralDisplayField1.Text = "年"
        DateLiteralDisplayField2.Text = "月"
        Me.txtYm.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField1, DateLiteralDisplayField1, DateMonthDisplayField1, DateLiteralDisplayField2})
        Me.txtYm.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.Gregorian
        Me.txtYm.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField1, DateMonthField1})
        Me.txtYm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYm.Location = New System.Drawing.Point(92, 25)
        Me.txtYm.Name = "txtYm"
        Me.txtYm.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetMaxOrMin
        Me.txtYm.orgMaxValue = "9999/12/31"
        Me.txtYm.orgMinValue = "0001/01/01"
        Me.txtYm.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtYm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtYm, Me.txtYm, Me.txtYm}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtYm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtYm.Size = New System.Drawing.Size(120, 19)
        Me.txtYm.Spin.AllowSpin = False
        Me.txtYm.TabIndex = 0
        Me.txtYm.Value = New Date(2012, 4, 5, 14, 54, 11, 0)
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "年月"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(443, 19)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 1
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'bgWorkerKousin
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'bgWorkerHyoji
        '
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 496)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 28)
        Me.pnlSetumei.TabIndex = 49
        '
        'pnlRireki
        '
        Me.pnlRireki.Controls.Add(Me.HistorySpread)
        Me.pnlRireki.Controls.Add(Me.Panel1)
        Me.pnlRireki.Location = New System.Drawing.Point(447, 26)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(466, 190)
        Me.pnlRireki.TabIndex = 3
        '
        'HistorySpread
        '
        Me.HistorySpread.AccessibleDescription = "spdMaster, Sheet1, Row 0, Column 0, 123"
        Me.HistorySpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HistorySpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistorySpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.HistorySpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.HistorySpread.Location = New System.Drawing.Point(0, 46)
        Me.HistorySpread.Name = "HistorySpread"
        NamedStyle3.CellType = CheckBoxCellType2
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.Locked = False
        NamedStyle3.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle3.Renderer = CheckBoxCellType2
        NamedStyle4.CellType = TextCellType2
        NamedStyle4.Locked = True
        NamedStyle4.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle4.Renderer = TextCellType2
        NamedStyle4.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.HistorySpread.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle3, NamedStyle4})
        Me.HistorySpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HistorySpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.HistorySpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd2_Sheet1})
        Me.HistorySpread.Size = New System.Drawing.Size(466, 144)
        Me.HistorySpread.TabIndex = 76
        Me.HistorySpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.HistorySpread.SetViewportLeftColumn(0, 0, 2)
        Me.HistorySpread.SetActiveViewport(0, 0, -1)
        '
        'spd2_Sheet1
        '
        Me.spd2_Sheet1.Reset()
        Me.spd2_Sheet1.SheetName = "Sheet1"
        Me.spd2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd2_Sheet1.ColumnCount = 2
        Me.spd2_Sheet1.RowCount = 1
        Me.spd2_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd2_Sheet1.Cells.Get(0, 0).Value = "9999年99月"
        Me.spd2_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spd2_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd2_Sheet1.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd2_Sheet1.Cells.Get(0, 1).Value = 123456789
        Me.spd2_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd2_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd2_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd2_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "年月"
        Me.spd2_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "レート"
        Me.spd2_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spd2_Sheet1.Columns.Get(0).Label = "年月"
        Me.spd2_Sheet1.Columns.Get(0).Width = 91.0!
        Me.spd2_Sheet1.Columns.Get(1).Label = "レート"
        Me.spd2_Sheet1.Columns.Get(1).Width = 106.0!
        Me.spd2_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd2_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd2_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd2_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd2_Sheet1.FrozenColumnCount = 3
        Me.spd2_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd2_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spd2_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.Rows.Default.Height = 19.0!
        Me.spd2_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd2_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd2_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTuka)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(466, 46)
        Me.Panel1.TabIndex = 77
        '
        'lblTuka
        '
        Me.lblTuka.AutoSize = True
        Me.lblTuka.Location = New System.Drawing.Point(108, 15)
        Me.lblTuka.Name = "lblTuka"
        Me.lblTuka.Size = New System.Drawing.Size(35, 13)
        Me.lblTuka.TabIndex = 75
        Me.lblTuka.Text = "通貨"
        Me.lblTuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(36, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 19)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "通貨"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlItiranBody
        '
        Me.pnlItiranBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlItiranBody.Controls.Add(Me.Splitter1)
        Me.pnlItiranBody.Controls.Add(Me.pnlRireki)
        Me.pnlItiranBody.Controls.Add(Me.pnlItiran)
        Me.pnlItiranBody.Location = New System.Drawing.Point(3, 83)
        Me.pnlItiranBody.Name = "pnlItiranBody"
        Me.pnlItiranBody.Size = New System.Drawing.Size(748, 174)
        Me.pnlItiranBody.TabIndex = 4
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(424, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 172)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'MonthlyRateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_M66_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListSpread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.Protect = True
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        CType(Me.txtYm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.pnlRireki.ResumeLayout(False)
        CType(Me.HistorySpread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd2_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd2_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd2_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd2_Sheet1.SheetCornerStyle.Locked = False
        Me.spd2_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd2_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd2_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd2_Sheet1.DefaultStyle.Locked = False
        Me.spd2_Sheet1.Protect = True
        CType(Me.spd2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlItiranBody.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents ListSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtYm As MiteRio.Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents pnlRireki As System.Windows.Forms.Panel
    Friend WithEvents HistorySpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd2_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTuka As System.Windows.Forms.Label
    Friend WithEvents pnlItiranBody As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
End Class
