Partial Class CollectionMethodForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim ComponentResourceManager1 As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CollectionMethodForm))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NamedStyle5 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle6 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType4 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.spdItiran = New FarPoint.Win.Spread.FpSpread()
        Me.spdItiran_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me._detailPanel = New System.Windows.Forms.Panel()
        Me.pnlKobetuSpd = New System.Windows.Forms.Panel()
        Me.txtDummy = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.pnlKobetuCd = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.spdItiran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdItiran_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._detailPanel.SuspendLayout()
        Me.pnlKobetuSpd.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetuCd.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "エクセル"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "回収・支払方法登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me._detailPanel)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(17, 55)
        Me.pnl1.Size = New System.Drawing.Size(762, 435)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.spdItiran)
        Me.pnlItiran.Controls.Add(Me.Panel1)
        Me.pnlItiran.Location = New System.Drawing.Point(28, 259)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'spdItiran
        '
        Me.spdItiran.AccessibleDescription = "spdItiran, Sheet1, Row 0, Column 0, "
        Me.spdItiran.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdItiran.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdItiran.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdItiran.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdItiran.Location = New System.Drawing.Point(15, 46)
        Me.spdItiran.Name = "spdItiran"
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
        Me.spdItiran.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdItiran.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdItiran.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdItiran.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdItiran_Bnr})
        Me.spdItiran.Size = New System.Drawing.Size(891, 356)
        Me.spdItiran.TabIndex = 0
        Me.spdItiran.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdItiran.SetViewportLeftColumn(0, 0, 2)
        Me.spdItiran.SetActiveViewport(0, 0, -1)
        '
        'spdItiran_Bnr
        '
        Me.spdItiran_Bnr.Reset()
        Me.spdItiran_Bnr.SheetName = "Sheet1"
        Me.spdItiran_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdItiran_Bnr.ColumnCount = 516
        Me.spdItiran_Bnr.ColumnHeader.RowCount = 2
        Me.spdItiran_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdItiran_Bnr.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdItiran_Bnr.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 4).Value = 99999999999.0R
        Me.spdItiran_Bnr.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 5).Value = 99
        Me.spdItiran_Bnr.Cells.Get(0, 6).Value = "ヶ月後"
        Me.spdItiran_Bnr.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 7).Value = 99
        Me.spdItiran_Bnr.Cells.Get(0, 9).Value = "ﾌｧｸﾀﾘﾝｸﾞ"
        Me.spdItiran_Bnr.Cells.Get(0, 11).Value = "超過分"
        Me.spdItiran_Bnr.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 12).Value = 999999999
        Me.spdItiran_Bnr.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 13).Value = 999
        Me.spdItiran_Bnr.Cells.Get(0, 14).ParseFormatString = "n"
        Me.spdItiran_Bnr.Cells.Get(0, 14).Value = 99
        Me.spdItiran_Bnr.Cells.Get(0, 15).Value = "ヶ月後"
        Me.spdItiran_Bnr.Cells.Get(0, 18).Value = "手形"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdItiran_Bnr.Cells.Get(0, 19).CellType = DateTimeCellType1
        Me.spdItiran_Bnr.Cells.Get(0, 19).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdItiran_Bnr.Cells.Get(0, 20).CellType = DateTimeCellType2
        Me.spdItiran_Bnr.Cells.Get(0, 20).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdItiran_Bnr.Cells.Get(0, 21).Value = "ＫＫＫＫＱ"
        Me.spdItiran_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spdItiran_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdItiran_Bnr.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdItiran_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdItiran_Bnr.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "コード"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 1).Value = "名称"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 2).Value = "行No"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 4).Value = "上限額"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 5
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 5).Value = "回収方法１"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 10).Value = "回収方法２"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 11).ColumnSpan = 8
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 11).Value = "回収方法２"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 19).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 19).Value = "登録日時"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 20).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 20).Value = "更新日時"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 21).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 21).Value = "入力担当者"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 22).RowSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(0, 22).Value = "更新回数"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 3).Value = "下限額"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 5).ColumnSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 5).Value = "回収加算月"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 7).Value = "回収日"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 8).Value = "種別フラグ"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 9).Value = "種別"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 10).Value = "配分方法フラグ"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 11).Value = "配分方法"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 12).Value = "基準額"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 13).Value = "配分率%"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 14).ColumnSpan = 2
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 14).Value = "回収加算月"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 16).Value = "回収日"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 17).Value = "種別フラグ"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 18).Value = "種別"
        Me.spdItiran_Bnr.ColumnHeader.Cells.Get(1, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdItiran_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spdItiran_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdItiran_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdItiran_Bnr.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdItiran_Bnr.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.Columns.Get(0).Width = 55.0!
        TextCellType2.StringTrim = System.Drawing.StringTrimming.EllipsisCharacter
        Me.spdItiran_Bnr.Columns.Get(1).CellType = TextCellType2
        Me.spdItiran_Bnr.Columns.Get(1).Width = 182.0!
        Me.spdItiran_Bnr.Columns.Get(2).Width = 40.0!
        Me.spdItiran_Bnr.Columns.Get(4).Width = 110.0!
        Me.spdItiran_Bnr.Columns.Get(5).Label = "回収加算月"
        Me.spdItiran_Bnr.Columns.Get(5).Width = 30.0!
        Me.spdItiran_Bnr.Columns.Get(6).Width = 49.0!
        Me.spdItiran_Bnr.Columns.Get(7).Label = "回収日"
        Me.spdItiran_Bnr.Columns.Get(7).Width = 54.0!
        Me.spdItiran_Bnr.Columns.Get(8).Label = "種別フラグ"
        Me.spdItiran_Bnr.Columns.Get(8).Width = 31.0!
        Me.spdItiran_Bnr.Columns.Get(9).Label = "種別"
        Me.spdItiran_Bnr.Columns.Get(9).Width = 64.0!
        Me.spdItiran_Bnr.Columns.Get(11).Label = "配分方法"
        Me.spdItiran_Bnr.Columns.Get(11).Width = 66.0!
        Me.spdItiran_Bnr.Columns.Get(12).Label = "基準額"
        Me.spdItiran_Bnr.Columns.Get(12).Width = 90.0!
        Me.spdItiran_Bnr.Columns.Get(14).Label = "回収加算月"
        Me.spdItiran_Bnr.Columns.Get(14).Width = 30.0!
        Me.spdItiran_Bnr.Columns.Get(15).Width = 50.0!
        Me.spdItiran_Bnr.Columns.Get(16).Label = "回収日"
        Me.spdItiran_Bnr.Columns.Get(16).Width = 54.0!
        Me.spdItiran_Bnr.Columns.Get(17).Label = "種別フラグ"
        Me.spdItiran_Bnr.Columns.Get(17).Width = 21.0!
        Me.spdItiran_Bnr.Columns.Get(18).Label = "種別"
        Me.spdItiran_Bnr.Columns.Get(18).Width = 64.0!
        Me.spdItiran_Bnr.Columns.Get(19).Width = 118.0!
        Me.spdItiran_Bnr.Columns.Get(20).Width = 118.0!
        Me.spdItiran_Bnr.Columns.Get(21).Width = 81.0!
        Me.spdItiran_Bnr.Columns.Get(22).Width = 43.0!
        Me.spdItiran_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdItiran_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_Bnr.DefaultStyle.Locked = False
        Me.spdItiran_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdItiran_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spdItiran_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdItiran_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdItiran_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spdItiran_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdItiran_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdItiran_Bnr.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.FrozenColumnCount = 2
        Me.spdItiran_Bnr.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdItiran_Bnr.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.Protect = True
        Me.spdItiran_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spdItiran_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdItiran_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spdItiran_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdItiran_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.Rows.Default.Height = 19.0!
        Me.spdItiran_Bnr.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdItiran_Bnr.SelectionForeColor = System.Drawing.Color.White
        Me.spdItiran_Bnr.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdItiran_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdItiran_Bnr.SheetCornerStyle.Locked = False
        Me.spdItiran_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdItiran_Bnr.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdItiran_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdItiran_Bnr.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdItiran_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(867, 26)
        Me.Panel1.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(111, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(455, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "新規追加、修正、削除する場合は下のボタンをクリックしてください。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "一覧表示"
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(179, 10)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 2
        Me.cboItiranCombo.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(49, 12)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 1
        Me.txtItiranNum.Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtItiranNum.Visible = False
        '
        'txtNm
        '
        Me.txtNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm.DropDown.AllowDrop = False
        Me.txtNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm.HighlightText = True
        Me.txtNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm.Location = New System.Drawing.Point(142, 45)
        Me.txtNm.MaxLength = 100
        Me.txtNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm.Name = "txtNm"
        Me.txtNm.Size = New System.Drawing.Size(572, 19)
        Me.txtNm.TabIndex = 1
        Me.txtNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        '
        '_detailPanel
        '
        Me._detailPanel.Controls.Add(Me.pnlKobetuSpd)
        Me._detailPanel.Controls.Add(Me.pnlKobetuCd)
        Me._detailPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me._detailPanel.Location = New System.Drawing.Point(0, 0)
        Me._detailPanel.Name = "pnlKobetu"
        Me._detailPanel.Size = New System.Drawing.Size(760, 235)
        Me._detailPanel.TabIndex = 0
        '
        'pnlKobetuSpd
        '
        Me.pnlKobetuSpd.Controls.Add(Me.txtItiranNum)
        Me.pnlKobetuSpd.Controls.Add(Me.txtDummy)
        Me.pnlKobetuSpd.Controls.Add(Me.cboItiranCombo)
        Me.pnlKobetuSpd.Controls.Add(Me.spdMaster)
        Me.pnlKobetuSpd.Location = New System.Drawing.Point(14, 73)
        Me.pnlKobetuSpd.Name = "pnlKobetuSpd"
        Me.pnlKobetuSpd.Size = New System.Drawing.Size(730, 148)
        Me.pnlKobetuSpd.TabIndex = 5
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.DropDown.AllowResize = False
        Me.txtDummy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDummy.ListHeaderPane.Visible = False
        Me.txtDummy.Location = New System.Drawing.Point(290, 12)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.txtDummy.Size = New System.Drawing.Size(62, 19)
        Me.txtDummy.Spin.AllowSpin = False
        Me.txtDummy.Spin.SpinOnKeys = False
        Me.txtDummy.TabIndex = 3
        Me.txtDummy.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Sheet1, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(10, 33)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle5.BackColor = System.Drawing.Color.Empty
        NamedStyle5.CellType = CheckBoxCellType2
        NamedStyle5.ForeColor = System.Drawing.Color.Empty
        NamedStyle5.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle5.Locked = False
        NamedStyle5.Renderer = CheckBoxCellType2
        NamedStyle6.BackColor = System.Drawing.Color.Empty
        NamedStyle6.CellType = TextCellType5
        NamedStyle6.ForeColor = System.Drawing.Color.Empty
        NamedStyle6.Locked = True
        NamedStyle6.Renderer = TextCellType5
        NamedStyle6.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle5, NamedStyle6})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Bnr})
        Me.spdMaster.Size = New System.Drawing.Size(750, 99)
        Me.spdMaster.TabIndex = 4
        Me.spdMaster.SetViewportLeftColumn(0, 0, 3)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Bnr
        '
        Me.spdMaster_Bnr.Reset()
        Me.spdMaster_Bnr.SheetName = "Sheet1"
        Me.spdMaster_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Bnr.ColumnCount = 514
        Me.spdMaster_Bnr.ColumnHeader.RowCount = 2
        Me.spdMaster_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Bnr.Cells.Get(0, 0).CellType = CheckBoxCellType3
        Me.spdMaster_Bnr.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Bnr.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Bnr.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 2).Value = 99999999999.0R
        Me.spdMaster_Bnr.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 3).Value = 99
        Me.spdMaster_Bnr.Cells.Get(0, 4).Value = "ヶ月後"
        Me.spdMaster_Bnr.Cells.Get(0, 5).Value = "99▼"
        Me.spdMaster_Bnr.Cells.Get(0, 7).Value = "ﾌｧｸﾀﾘﾝｸﾞ▼"
        Me.spdMaster_Bnr.Cells.Get(0, 9).Value = "超過分▼"
        Me.spdMaster_Bnr.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 11).Value = 100
        Me.spdMaster_Bnr.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 12).Value = 99
        Me.spdMaster_Bnr.Cells.Get(0, 13).Value = "ヶ月後"
        Me.spdMaster_Bnr.Cells.Get(0, 14).Value = "99▼"
        Me.spdMaster_Bnr.Cells.Get(0, 16).Value = "振込▼"
        DateTimeCellType3.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType3.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType3.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Bnr.Cells.Get(0, 17).CellType = DateTimeCellType3
        Me.spdMaster_Bnr.Cells.Get(0, 17).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType4.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType4.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType4.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType4.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType4.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Bnr.Cells.Get(0, 18).CellType = DateTimeCellType4
        Me.spdMaster_Bnr.Cells.Get(0, 18).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Bnr.Cells.Get(0, 19).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 5
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 3).Value = "回収方法１"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 9).ColumnSpan = 8
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 9).Value = "回収方法２"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 17).Value = "登録日時"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 18).Value = "更新日時"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 19).Value = "入力担当者"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 20).Value = "更新回数"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 1).Value = "下限額"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 2).Value = "上限額"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 3).ColumnSpan = 2
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 3).Value = "回収加算月"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 5).Value = "回収日"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 6).Value = "種別フラグ"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 7).Value = "種別"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 8).Value = "配分方法フラグ"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 9).Value = "配分方法"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 10).Value = "基準額"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 11).Value = "配分率%"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 12).ColumnSpan = 2
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 12).Value = "回収加算月"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 14).Value = "回収日"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 15).Value = "種別フラグ"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 16).Value = "種別"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMaster_Bnr.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMaster_Bnr.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.Columns.Get(0).Width = 25.0!
        Me.spdMaster_Bnr.Columns.Get(2).Label = "上限額"
        Me.spdMaster_Bnr.Columns.Get(2).Width = 108.0!
        Me.spdMaster_Bnr.Columns.Get(3).Label = "回収加算月"
        Me.spdMaster_Bnr.Columns.Get(3).Width = 26.0!
        Me.spdMaster_Bnr.Columns.Get(4).Width = 56.0!
        Me.spdMaster_Bnr.Columns.Get(6).Label = "種別フラグ"
        Me.spdMaster_Bnr.Columns.Get(6).Width = 43.0!
        Me.spdMaster_Bnr.Columns.Get(7).Label = "種別"
        Me.spdMaster_Bnr.Columns.Get(7).Width = 80.0!
        Me.spdMaster_Bnr.Columns.Get(9).Label = "配分方法"
        Me.spdMaster_Bnr.Columns.Get(9).Width = 67.0!
        Me.spdMaster_Bnr.Columns.Get(10).Label = "基準額"
        Me.spdMaster_Bnr.Columns.Get(10).Width = 90.0!
        Me.spdMaster_Bnr.Columns.Get(12).Label = "回収加算月"
        Me.spdMaster_Bnr.Columns.Get(12).Width = 26.0!
        Me.spdMaster_Bnr.Columns.Get(13).Width = 55.0!
        Me.spdMaster_Bnr.Columns.Get(15).Label = "種別フラグ"
        Me.spdMaster_Bnr.Columns.Get(15).Width = 42.0!
        Me.spdMaster_Bnr.Columns.Get(16).Label = "種別"
        Me.spdMaster_Bnr.Columns.Get(16).Width = 80.0!
        Me.spdMaster_Bnr.Columns.Get(17).Width = 118.0!
        Me.spdMaster_Bnr.Columns.Get(18).Width = 111.0!
        Me.spdMaster_Bnr.Columns.Get(19).Width = 81.0!
        Me.spdMaster_Bnr.Columns.Get(20).Width = 43.0!
        Me.spdMaster_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.FrozenColumnCount = 3
        Me.spdMaster_Bnr.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Bnr.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.Protect = True
        Me.spdMaster_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.Rows.Default.Height = 19.0!
        Me.spdMaster_Bnr.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Bnr.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Bnr.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.SheetCornerStyle.Locked = False
        Me.spdMaster_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMaster_Bnr.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKobetuCd
        '
        Me.pnlKobetuCd.Controls.Add(Me.Label4)
        Me.pnlKobetuCd.Controls.Add(Me.Label3)
        Me.pnlKobetuCd.Controls.Add(Me.txtNm)
        Me.pnlKobetuCd.Controls.Add(Me.Label2)
        Me.pnlKobetuCd.Controls.Add(Me.lblMode)
        Me.pnlKobetuCd.Controls.Add(Me.txtCd)
        Me.pnlKobetuCd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetuCd.Location = New System.Drawing.Point(0, 0)
        Me.pnlKobetuCd.Name = "pnlKobetuCd"
        Me.pnlKobetuCd.Size = New System.Drawing.Size(760, 67)
        Me.pnlKobetuCd.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "個別表示"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(81, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 19)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "コード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(81, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "名称"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(12, 23)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 17)
        Me.lblMode.TabIndex = 51
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.DropDown.AllowDrop = False
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(142, 23)
        Me.txtCd.MaxLength = 4
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Nothing
        Me.txtCd.orgNeedKeyDownSansyo = False
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgNeedZaikoYou = False
        Me.txtCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtCd.Size = New System.Drawing.Size(59, 19)
        Me.txtCd.TabIndex = 0
        Me.txtCd.Text = "1234"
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
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 531)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 35)
        Me.pnlSetumei.TabIndex = 49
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
        'CollectionMethodForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M23_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.spdItiran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdItiran_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me._detailPanel.ResumeLayout(False)
        Me.pnlKobetuSpd.ResumeLayout(False)
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetuCd.ResumeLayout(False)
        Me.pnlKobetuCd.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
