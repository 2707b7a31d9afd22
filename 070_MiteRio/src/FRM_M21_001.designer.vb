Partial Class FRM_M21_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M21_001))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.lblTaisyo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTaisyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtItiranNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 2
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
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "補助分類登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranNm2)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 463)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0"
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(0, 127)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.BackColor = System.Drawing.Color.Empty
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.ForeColor = System.Drawing.Color.Empty
        NamedStyle2.Locked = True
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 272)
        Me.spdMaster.TabIndex = 3
        Me.spdMaster.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 502
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = "A123456"
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱ"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "名称２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 41.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 69.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 88.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "名称２"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 88.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtItiranNm.DropDown.AllowDrop = False
        Me.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(412, 106)
        Me.txtItiranNm.MaxLength = 20
        Me.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 18)
        Me.txtItiranNm.TabIndex = 2
        Me.txtItiranNm.Text = "分類名_"
        Me.txtItiranNm.Visible = False
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.btnHyoji)
        Me.pnl2.Controls.Add(Me.lblTaisyo)
        Me.pnl2.Controls.Add(Me.Label2)
        Me.pnl2.Controls.Add(Me.cboTaisyo)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(0, 0)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(790, 75)
        Me.pnl2.TabIndex = 0
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(283, 20)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(114, 23)
        Me.btnHyoji.TabIndex = 1
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'lblTaisyo
        '
        Me.lblTaisyo.AutoSize = True
        Me.lblTaisyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaisyo.ForeColor = System.Drawing.Color.Blue
        Me.lblTaisyo.Location = New System.Drawing.Point(11, 56)
        Me.lblTaisyo.Name = "lblTaisyo"
        Me.lblTaisyo.Size = New System.Drawing.Size(39, 16)
        Me.lblTaisyo.TabIndex = 14
        Me.lblTaisyo.Text = "対象"
        Me.lblTaisyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "対象"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaisyo
        '
        Me.cboTaisyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaisyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.cboTaisyo.DropDown.AllowResize = False
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTaisyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTaisyo.ListHeaderPane.Visible = False
        Me.cboTaisyo.Location = New System.Drawing.Point(90, 22)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaisyo.Size = New System.Drawing.Size(174, 19)
        Me.cboTaisyo.TabIndex = 0
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(331, 106)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 1
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 497)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 27)
        Me.pnlSetumei.TabIndex = 1
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'bgWorkerKousin
        '
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(13, 101)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 0
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'bgWorkerHyoji
        '
        '
        'GcShortcut1
        '
        '
        'txtItiranNm2
        '
        Me.txtItiranNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranNm2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.txtItiranNm2.DropDown.AllowDrop = False
        Me.txtItiranNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNm2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranNm2.HighlightText = True
        Me.txtItiranNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm2.Location = New System.Drawing.Point(531, 101)
        Me.txtItiranNm2.MaxLength = 20
        Me.txtItiranNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm2.Name = "txtItiranNm2"
        Me.txtItiranNm2.Size = New System.Drawing.Size(75, 18)
        Me.txtItiranNm2.TabIndex = 2
        Me.txtItiranNm2.Text = "名称２"
        Me.txtItiranNm2.Visible = False
        '
        'FRM_M21_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M21_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
