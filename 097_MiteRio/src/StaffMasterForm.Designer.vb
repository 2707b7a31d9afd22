Partial Class StaffMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StaffMasterForm))
        Dim ScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim ScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMaster_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.spdMaster_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranNm = New Ctl_GcColorText(Me.components)
        Me.txtItiranRm = New Ctl_GcColorText(Me.components)
        Me.txtItiranYayoiBmn = New Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoBmn = New Ctl_GcColorText(Me.components)
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.btnOpenImgDir = New System.Windows.Forms.Button()
        Me.radTaisyo3 = New System.Windows.Forms.RadioButton()
        Me.radTaisyo2 = New System.Windows.Forms.RadioButton()
        Me.radTaisyo1 = New System.Windows.Forms.RadioButton()
        Me.txtItiranCd = New Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New Ctl_GcCdBox(Me.components)
        Me.progBar = New System.Windows.Forms.ProgressBar()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.cboItiranCombo = New Ctl_GcColorCombo(Me.components)
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me._officeCombo = New Ctl_GcColorCombo(Me.components)
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.txtItiranTanPass = New Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoBmn_i = New Ctl_GcColorText(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtItiranDaijinBmn = New Ctl_GcColorText(Me.components)
        Me.txtItiranAlpha = New Ctl_GcColorText(Me.components)
        Me.txtItiranStr = New Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiBmn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoBmn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._officeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTanPass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoBmn_i, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinBmn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 1
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 2
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 3
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 9
        '
        'btnF7
        '
        Me.btnF7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF7.TabIndex = 4
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 8
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 5
        Me.btnF8.Text = "対象変更"
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 7
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 6
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.lblFrmTitle.Text = "担当者登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtItiranDaijinBmn)
        Me.pnl1.Controls.Add(Me.txtItiranBugyoBmn_i)
        Me.pnl1.Controls.Add(Me.txtItiranTanPass)
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me._officeCombo)
        Me.pnl1.Controls.Add(Me.cboItiranCombo)
        Me.pnl1.Controls.Add(Me.txtItiranMstCd)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranBugyoBmn)
        Me.pnl1.Controls.Add(Me.txtItiranStr)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.txtItiranYayoiBmn)
        Me.pnl1.Controls.Add(Me.txtItiranAlpha)
        Me.pnl1.Controls.Add(Me.txtItiranRm)
        Me.pnl1.Controls.Add(Me.progBar)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Controls.Add(Me.lblSetumei)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Tanto, Row 0, Column 0"
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        ScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.HorizontalScrollBar.Name = ""
        Me.spdMaster.HorizontalScrollBar.Renderer = ScrollBarRenderer1
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(-1, 87)
        Me.spdMaster.Name = "spdMaster"
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1, Me.spdMaster_Sheet2, Me.spdMaster_Sheet3})
        Me.spdMaster.Size = New System.Drawing.Size(891, 356)
        Me.spdMaster.TabIndex = 10
        ScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        ScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        ScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.VerticalScrollBar.Name = ""
        Me.spdMaster.VerticalScrollBar.Renderer = ScrollBarRenderer2
        Me.spdMaster.ActiveSheetIndex = 2
        Me.spdMaster.SetViewportLeftColumn(0, 0, 4)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        Me.spdMaster.SetViewportLeftColumn(1, 0, 6)
        Me.spdMaster.SetActiveViewport(1, 0, -1)
        Me.spdMaster.SetViewportLeftColumn(2, 0, 6)
        Me.spdMaster.SetActiveViewport(2, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Jigyo"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 513
        Me.spdMaster_Sheet1.RowCount = 1
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 11
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        Me.spdMaster_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = "XXXX▼"
        Me.spdMaster_Sheet1.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 10).Value = "XXXX▼"
        Me.spdMaster_Sheet1.Cells.Get(0, 11).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 12).Value = "XXXX▼"
        Me.spdMaster_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 14).Value = "XXXX▼"
        Me.spdMaster_Sheet1.Cells.Get(0, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 16).CellType = DateTimeCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 16).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 17).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 17).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 18).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "事業所コード"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "事業所名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "事業所略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "印字文字１"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "印字文字２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "印字文字３"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).ColumnSpan = 2
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "請求書印字口座１"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).ColumnSpan = 2
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "請求書印字口座２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).ColumnSpan = 2
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "請求書印字口座３"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).ColumnSpan = 2
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "請求書印字口座４"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "登録担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "事業所コード"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 54.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "事業所名"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 150.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "事業所略名"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 86.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "印字文字１"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 343.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "印字文字２"
        Me.spdMaster_Sheet1.Columns.Get(6).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 343.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "印字文字３"
        Me.spdMaster_Sheet1.Columns.Get(7).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 343.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "請求書印字口座１"
        Me.spdMaster_Sheet1.Columns.Get(8).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 141.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "請求書印字口座２"
        Me.spdMaster_Sheet1.Columns.Get(10).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 141.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "請求書印字口座３"
        Me.spdMaster_Sheet1.Columns.Get(12).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 141.0!
        Me.spdMaster_Sheet1.Columns.Get(14).Label = "請求書印字口座４"
        Me.spdMaster_Sheet1.Columns.Get(14).Locked = False
        Me.spdMaster_Sheet1.Columns.Get(15).Width = 141.0!
        Me.spdMaster_Sheet1.Columns.Get(16).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(16).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(17).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(17).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(18).Label = "登録担当者"
        Me.spdMaster_Sheet1.Columns.Get(18).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(19).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(19).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.FrozenColumnCount = 4
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_Sheet2
        '
        Me.spdMaster_Sheet2.Reset()
        Me.spdMaster_Sheet2.SheetName = "Buka"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet2.ColumnCount = 504
        Me.spdMaster_Sheet2.RowCount = 1
        Me.spdMaster_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet2.Cells.Get(0, 3).Value = "ＫＫＫＫＱ▼"
        Me.spdMaster_Sheet2.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet2.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        Me.spdMaster_Sheet2.Cells.Get(0, 8).Value = 1234
        Me.spdMaster_Sheet2.Cells.Get(0, 10).Value = 1234
        Me.spdMaster_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "事業所ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "事業所"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "部課ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "部課名"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "部課略名"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "弥生部門"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "奉行部門"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "奉行部門"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "大蔵大臣部門"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "登録日時"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "更新日時"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "登録担当者"
        Me.spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 14).Value = "更新回数"
        Me.spdMaster_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spdMaster_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet2.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet2.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet2.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet2.Columns.Get(2).Label = "事業所ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.Columns.Get(2).Width = 55.0!
        Me.spdMaster_Sheet2.Columns.Get(3).Label = "事業所"
        Me.spdMaster_Sheet2.Columns.Get(3).Width = 105.0!
        Me.spdMaster_Sheet2.Columns.Get(4).Label = "部課ｺｰﾄﾞ"
        Me.spdMaster_Sheet2.Columns.Get(4).Width = 54.0!
        Me.spdMaster_Sheet2.Columns.Get(5).Label = "部課名"
        Me.spdMaster_Sheet2.Columns.Get(5).Width = 152.0!
        Me.spdMaster_Sheet2.Columns.Get(6).Label = "部課略名"
        Me.spdMaster_Sheet2.Columns.Get(6).Width = 85.0!
        Me.spdMaster_Sheet2.Columns.Get(7).Label = "弥生部門"
        Me.spdMaster_Sheet2.Columns.Get(7).Width = 197.0!
        Me.spdMaster_Sheet2.Columns.Get(8).Label = "奉行部門"
        Me.spdMaster_Sheet2.Columns.Get(8).Width = 69.0!
        Me.spdMaster_Sheet2.Columns.Get(9).Label = "奉行部門"
        Me.spdMaster_Sheet2.Columns.Get(9).Width = 69.0!
        Me.spdMaster_Sheet2.Columns.Get(10).Label = "大蔵大臣部門"
        Me.spdMaster_Sheet2.Columns.Get(10).Width = 69.0!
        Me.spdMaster_Sheet2.Columns.Get(11).Label = "登録日時"
        Me.spdMaster_Sheet2.Columns.Get(11).Width = 140.0!
        Me.spdMaster_Sheet2.Columns.Get(12).Label = "更新日時"
        Me.spdMaster_Sheet2.Columns.Get(12).Width = 140.0!
        Me.spdMaster_Sheet2.Columns.Get(13).Label = "登録担当者"
        Me.spdMaster_Sheet2.Columns.Get(13).Width = 95.0!
        Me.spdMaster_Sheet2.Columns.Get(14).Label = "更新回数"
        Me.spdMaster_Sheet2.Columns.Get(14).Width = 70.0!
        Me.spdMaster_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.FrozenColumnCount = 6
        Me.spdMaster_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.Protect = True
        Me.spdMaster_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_Sheet3
        '
        Me.spdMaster_Sheet3.Reset()
        Me.spdMaster_Sheet3.SheetName = "Tanto"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet3.ColumnCount = 509
        Me.spdMaster_Sheet3.RowCount = 1
        Me.spdMaster_Sheet3.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet3.Cells.Get(0, 2).Value = "1111▼"
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        Me.spdMaster_Sheet3.Cells.Get(0, 3).CellType = ButtonCellType1
        Me.spdMaster_Sheet3.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet3.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        TextCellType1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.spdMaster_Sheet3.Cells.Get(0, 9).CellType = TextCellType1
        Me.spdMaster_Sheet3.Cells.Get(0, 9).Value = "12345678"
        Me.spdMaster_Sheet3.Cells.Get(0, 10).Locked = False
        Me.spdMaster_Sheet3.Cells.Get(0, 11).Locked = False
        Me.spdMaster_Sheet3.Cells.Get(0, 12).Locked = False
        Me.spdMaster_Sheet3.Cells.Get(0, 14).Value = "使用しない"
        Me.spdMaster_Sheet3.ColumnFooter.Cells.Get(0, 10).Locked = False
        Me.spdMaster_Sheet3.ColumnFooter.Cells.Get(0, 11).Locked = False
        Me.spdMaster_Sheet3.ColumnFooter.Cells.Get(0, 12).Locked = False
        Me.spdMaster_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).Value = "部課"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "部課"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 4).Value = "担当者コード"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "担当者名"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 6).Value = "担当者略名"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "英字表記"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "サイン画像ファイル名"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "パスワード"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 10).Locked = False
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "メールアドレス"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 11).Locked = False
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "メールアカウント"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 12).Locked = False
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 12).Value = "メールパスワード"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 13).Value = "使用区分値"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 14).Value = "使用区分"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 15).Value = "登録日時"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 16).Value = "更新日時"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 17).Value = "登録担当者"
        Me.spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 18).Value = "更新回数"
        Me.spdMaster_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spdMaster_Sheet3.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet3.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet3.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet3.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet3.Columns.Get(2).Label = "部課"
        Me.spdMaster_Sheet3.Columns.Get(2).Width = 57.0!
        Me.spdMaster_Sheet3.Columns.Get(3).Label = "部課"
        Me.spdMaster_Sheet3.Columns.Get(3).Width = 96.0!
        Me.spdMaster_Sheet3.Columns.Get(4).Label = "担当者コード"
        Me.spdMaster_Sheet3.Columns.Get(4).Width = 58.0!
        Me.spdMaster_Sheet3.Columns.Get(5).Label = "担当者名"
        Me.spdMaster_Sheet3.Columns.Get(5).Width = 152.0!
        Me.spdMaster_Sheet3.Columns.Get(6).Label = "担当者略名"
        Me.spdMaster_Sheet3.Columns.Get(6).Width = 93.0!
        Me.spdMaster_Sheet3.Columns.Get(7).Label = "英字表記"
        Me.spdMaster_Sheet3.Columns.Get(7).Width = 155.0!
        Me.spdMaster_Sheet3.Columns.Get(8).Label = "サイン画像ファイル名"
        Me.spdMaster_Sheet3.Columns.Get(8).Width = 155.0!
        Me.spdMaster_Sheet3.Columns.Get(9).Label = "パスワード"
        Me.spdMaster_Sheet3.Columns.Get(9).Width = 88.0!
        Me.spdMaster_Sheet3.Columns.Get(10).Label = "メールアドレス"
        Me.spdMaster_Sheet3.Columns.Get(10).Width = 236.0!
        Me.spdMaster_Sheet3.Columns.Get(11).Label = "メールアカウント"
        Me.spdMaster_Sheet3.Columns.Get(11).Width = 155.0!
        Me.spdMaster_Sheet3.Columns.Get(12).Label = "メールパスワード"
        Me.spdMaster_Sheet3.Columns.Get(12).Width = 155.0!
        Me.spdMaster_Sheet3.Columns.Get(14).Label = "使用区分"
        Me.spdMaster_Sheet3.Columns.Get(14).Width = 100.0!
        Me.spdMaster_Sheet3.Columns.Get(15).Label = "登録日時"
        Me.spdMaster_Sheet3.Columns.Get(15).Width = 140.0!
        Me.spdMaster_Sheet3.Columns.Get(16).Label = "更新日時"
        Me.spdMaster_Sheet3.Columns.Get(16).Width = 140.0!
        Me.spdMaster_Sheet3.Columns.Get(17).Label = "登録担当者"
        Me.spdMaster_Sheet3.Columns.Get(17).Width = 95.0!
        Me.spdMaster_Sheet3.Columns.Get(18).Label = "更新回数"
        Me.spdMaster_Sheet3.Columns.Get(18).Width = 70.0!
        Me.spdMaster_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet3.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.FrozenColumnCount = 6
        Me.spdMaster_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet3.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.Protect = True
        Me.spdMaster_Sheet3.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet3.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet3.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet3.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet3.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMaster_Sheet3.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNm.DropDown.AllowDrop = False
        Me.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(407, 63)
        Me.txtItiranNm.MaxLength = 20
        Me.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranNm.TabIndex = 6
        Me.txtItiranNm.Text = "事業所名"
        Me.txtItiranNm.Visible = False
        '
        'txtItiranRm
        '
        Me.txtItiranRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranRm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranRm.DropDown.AllowDrop = False
        Me.txtItiranRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranRm.HighlightText = True
        Me.txtItiranRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranRm.Location = New System.Drawing.Point(489, 62)
        Me.txtItiranRm.MaxLength = 10
        Me.txtItiranRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranRm.Name = "txtItiranRm"
        Me.txtItiranRm.Size = New System.Drawing.Size(75, 16)
        Me.txtItiranRm.TabIndex = 9
        Me.txtItiranRm.Text = "事業所略名"
        Me.txtItiranRm.Visible = False
        '
        'txtItiranYayoiBmn
        '
        Me.txtItiranYayoiBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranYayoiBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranYayoiBmn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYayoiBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYayoiBmn.DropDown.AllowDrop = False
        Me.txtItiranYayoiBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranYayoiBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranYayoiBmn.HighlightText = True
        Me.txtItiranYayoiBmn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranYayoiBmn.Location = New System.Drawing.Point(310, 49)
        Me.txtItiranYayoiBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranYayoiBmn.Name = "txtItiranYayoiBmn"
        Me.txtItiranYayoiBmn.Size = New System.Drawing.Size(75, 16)
        Me.txtItiranYayoiBmn.TabIndex = 3
        Me.txtItiranYayoiBmn.Text = "弥生部門"
        Me.txtItiranYayoiBmn.Visible = False
        '
        'txtItiranBugyoBmn
        '
        Me.txtItiranBugyoBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranBugyoBmn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoBmn.DropDown.AllowDrop = False
        Me.txtItiranBugyoBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranBugyoBmn.HighlightText = True
        Me.txtItiranBugyoBmn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranBugyoBmn.Location = New System.Drawing.Point(391, 49)
        Me.txtItiranBugyoBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoBmn.Name = "txtItiranBugyoBmn"
        Me.txtItiranBugyoBmn.Size = New System.Drawing.Size(75, 19)
        Me.txtItiranBugyoBmn.TabIndex = 5
        Me.txtItiranBugyoBmn.Text = "奉行"
        Me.txtItiranBugyoBmn.Visible = False
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 464)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(790, 24)
        Me.lblSetumei.TabIndex = 20
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.btnOpenImgDir)
        Me.pnl2.Controls.Add(Me.radTaisyo3)
        Me.pnl2.Controls.Add(Me.radTaisyo2)
        Me.pnl2.Controls.Add(Me.radTaisyo1)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(0, 0)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(790, 35)
        Me.pnl2.TabIndex = 0
        '
        'btnOpenImgDir
        '
        Me.btnOpenImgDir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOpenImgDir.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.btnOpenImgDir.ForeColor = System.Drawing.Color.White
        Me.btnOpenImgDir.Location = New System.Drawing.Point(385, 5)
        Me.btnOpenImgDir.Name = "btnOpenImgDir"
        Me.btnOpenImgDir.Size = New System.Drawing.Size(179, 26)
        Me.btnOpenImgDir.TabIndex = 3
        Me.btnOpenImgDir.Text = "imgフォルダ表示"
        Me.btnOpenImgDir.UseVisualStyleBackColor = False
        '
        'radTaisyo3
        '
        Me.radTaisyo3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTaisyo3.BackColor = System.Drawing.Color.DarkSlateBlue
        Me.radTaisyo3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTaisyo3.ForeColor = System.Drawing.Color.White
        Me.radTaisyo3.Location = New System.Drawing.Point(182, 6)
        Me.radTaisyo3.Name = "radTaisyo3"
        Me.radTaisyo3.Size = New System.Drawing.Size(80, 25)
        Me.radTaisyo3.TabIndex = 2
        Me.radTaisyo3.Tag = "2"
        Me.radTaisyo3.Text = "担当者"
        Me.radTaisyo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTaisyo3.UseVisualStyleBackColor = False
        '
        'radTaisyo2
        '
        Me.radTaisyo2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTaisyo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radTaisyo2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTaisyo2.ForeColor = System.Drawing.Color.White
        Me.radTaisyo2.Location = New System.Drawing.Point(96, 6)
        Me.radTaisyo2.Name = "radTaisyo2"
        Me.radTaisyo2.Size = New System.Drawing.Size(80, 25)
        Me.radTaisyo2.TabIndex = 1
        Me.radTaisyo2.Tag = "1"
        Me.radTaisyo2.Text = "部課"
        Me.radTaisyo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTaisyo2.UseVisualStyleBackColor = False
        '
        'radTaisyo1
        '
        Me.radTaisyo1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTaisyo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radTaisyo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTaisyo1.ForeColor = System.Drawing.Color.White
        Me.radTaisyo1.Location = New System.Drawing.Point(10, 6)
        Me.radTaisyo1.Name = "radTaisyo1"
        Me.radTaisyo1.Size = New System.Drawing.Size(80, 25)
        Me.radTaisyo1.TabIndex = 0
        Me.radTaisyo1.Tag = "0"
        Me.radTaisyo1.Text = "事業所"
        Me.radTaisyo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTaisyo1.UseVisualStyleBackColor = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(352, 61)
        Me.txtItiranCd.MaxLength = 2
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(49, 20)
        Me.txtItiranCd.TabIndex = 4
        Me.txtItiranCd.Text = "99"
        Me.txtItiranCd.Visible = False
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMstCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(245, 49)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedValidCheck = True
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtItiranMstCd.Size = New System.Drawing.Size(47, 22)
        Me.txtItiranMstCd.TabIndex = 2
        Me.txtItiranMstCd.Visible = False
        '
        'progBar
        '
        Me.progBar.Location = New System.Drawing.Point(13, 489)
        Me.progBar.Name = "progBar"
        Me.progBar.Size = New System.Drawing.Size(186, 15)
        Me.progBar.TabIndex = 10
        Me.progBar.Visible = False
        '
        'bgWorkerKousin
        '
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(79, 62)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(120, 20)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 1
        Me.cboItiranCombo.Visible = False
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
        '_officeCombo
        '
        Me._officeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me._officeCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._officeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me._officeCombo.DropDown.AllowResize = False
        Me._officeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._officeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me._officeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._officeCombo.ListHeaderPane.Visible = False
        Me._officeCombo.Location = New System.Drawing.Point(56, 36)
        Me._officeCombo.Name = "cboJigyou"
        Me._officeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me._officeCombo.Size = New System.Drawing.Size(120, 20)
        Me._officeCombo.Spin.AllowSpin = False
        Me._officeCombo.Spin.SpinOnKeys = False
        Me._officeCombo.TabIndex = 0
        Me._officeCombo.Visible = False
        '
        'bgWorkerHyoji
        '
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(598, 49)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(68, 22)
        Me.txtDummy.TabIndex = 21
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranTanPass
        '
        Me.txtItiranTanPass.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranTanPass.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranTanPass.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranTanPass.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTanPass.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranTanPass.DropDown.AllowDrop = False
        Me.txtItiranTanPass.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranTanPass.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranTanPass.Format = "Aa9"
        Me.txtItiranTanPass.HighlightText = True
        Me.txtItiranTanPass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTanPass.Location = New System.Drawing.Point(489, 41)
        Me.txtItiranTanPass.MaxLength = 20
        Me.txtItiranTanPass.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranTanPass.Name = "txtItiranTanPass"
        Me.txtItiranTanPass.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranTanPass.TabIndex = 8
        Me.txtItiranTanPass.Visible = False
        '
        'txtItiranBugyoBmn_i
        '
        Me.txtItiranBugyoBmn_i.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoBmn_i.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoBmn_i.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranBugyoBmn_i.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoBmn_i.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoBmn_i.DropDown.AllowDrop = False
        Me.txtItiranBugyoBmn_i.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoBmn_i.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranBugyoBmn_i.HighlightText = True
        Me.txtItiranBugyoBmn_i.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranBugyoBmn_i.Location = New System.Drawing.Point(407, 36)
        Me.txtItiranBugyoBmn_i.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoBmn_i.Name = "txtItiranBugyoBmn_i"
        Me.txtItiranBugyoBmn_i.Size = New System.Drawing.Size(75, 19)
        Me.txtItiranBugyoBmn_i.TabIndex = 7
        Me.txtItiranBugyoBmn_i.Text = "奉行i"
        Me.txtItiranBugyoBmn_i.Visible = False
        '
        'txtItiranDaijinBmn
        '
        Me.txtItiranDaijinBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDaijinBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranDaijinBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranDaijinBmn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinBmn.DropDown.AllowDrop = False
        Me.txtItiranDaijinBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranDaijinBmn.HighlightText = True
        Me.txtItiranDaijinBmn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDaijinBmn.Location = New System.Drawing.Point(570, 77)
        Me.txtItiranDaijinBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinBmn.Name = "txtItiranDaijinBmn"
        Me.txtItiranDaijinBmn.Size = New System.Drawing.Size(75, 19)
        Me.txtItiranDaijinBmn.TabIndex = 7
        Me.txtItiranDaijinBmn.Text = "大臣"
        Me.txtItiranDaijinBmn.Visible = False
        '
        'txtItiranAlpha
        '
        Me.txtItiranAlpha.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranAlpha.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranAlpha.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranAlpha.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranAlpha.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranAlpha.DropDown.AllowDrop = False
        Me.txtItiranAlpha.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranAlpha.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranAlpha.Format = "H"
        Me.txtItiranAlpha.HighlightText = True
        Me.txtItiranAlpha.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranAlpha.Location = New System.Drawing.Point(499, 138)
        Me.txtItiranAlpha.MaxLength = 10
        Me.txtItiranAlpha.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranAlpha.Name = "txtItiranAlpha"
        Me.txtItiranAlpha.Size = New System.Drawing.Size(75, 16)
        Me.txtItiranAlpha.TabIndex = 9
        Me.txtItiranAlpha.Visible = False
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(546, 160)
        Me.txtItiranStr.MaxLength = 20
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranStr.TabIndex = 6
        Me.txtItiranStr.Text = "事業所名"
        Me.txtItiranStr.Visible = False
        '
        'StaffMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_M29_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiBmn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoBmn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._officeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTanPass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoBmn_i, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinBmn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
