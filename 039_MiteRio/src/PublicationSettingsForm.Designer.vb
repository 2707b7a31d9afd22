Partial Class PublicationSettingsForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PublicationSettingsForm))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.pnlItiranBd = New System.Windows.Forms.Panel()
        Me.lblFileNm = New System.Windows.Forms.LinkLabel()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlKensaku = New System.Windows.Forms.Panel()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.chkMail = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radTorihikiKbn_in_site = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKbn_All = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKbn_tk = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKbn_in = New MiteRio.Ctl_ColorRadio()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTorihikiYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTorihikiYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHakkoYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtHakkoYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radStatus_All = New MiteRio.Ctl_ColorRadio()
        Me.radStatus_Yuko = New MiteRio.Ctl_ColorRadio()
        Me.radStatus_Muko = New MiteRio.Ctl_ColorRadio()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PageNameText = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtFileNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radKokaiKbn_All = New MiteRio.Ctl_ColorRadio()
        Me.KokaiKbnPrivateRadio = New MiteRio.Ctl_ColorRadio()
        Me.KokaiKbnPublicRadio = New MiteRio.Ctl_ColorRadio()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTorihikiskNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlItiranHd = New System.Windows.Forms.Panel()
        Me.btnAllKokai = New System.Windows.Forms.Button()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.chkTeisiFukumu = New System.Windows.Forms.CheckBox()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiranBd.SuspendLayout()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlKensaku.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHakkoYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHakkoYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PageNameText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.txtTorihikiskNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlItiranHd.SuspendLayout()
        Me.SuspendLayout()
        'pnlFoot
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.Size = New System.Drawing.Size(1524, 42)
        Me.pnlFoot.TabIndex = 3
        'btnF5
        Me.btnF5.Text = "更新"
        'btnF6
        Me.btnF6.Text = ""
        'btnF12
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        'btnF7
        Me.btnF7.Text = ""
        'btnF11
        Me.btnF11.Text = "エクセル"
        'btnF8
        Me.btnF8.Text = ""
        'btnF10
        Me.btnF10.Text = "ﾒｰﾙ再送"
        'btnF9
        Me.btnF9.Text = ""
        'pnlTitle
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1524, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        'lblFrmTitle
        Me.lblFrmTitle.Text = "WebReport公開設定"
        'pnl1
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.GroupBox1)
        Me.pnl1.Controls.Add(Me.pnlKensaku)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1524, 455)
        Me.pnl1.TabIndex = 0
        'pnlItiranBd
        Me.pnlItiranBd.Controls.Add(Me.lblFileNm)
        Me.pnlItiranBd.Controls.Add(Me.spdMain)
        Me.pnlItiranBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiranBd.Location = New System.Drawing.Point(3, 61)
        Me.pnlItiranBd.Name = "pnlItiranBd"
        Me.pnlItiranBd.Size = New System.Drawing.Size(1516, 179)
        Me.pnlItiranBd.TabIndex = 1
        'lblFileNm
        Me.lblFileNm.AutoEllipsis = True
        Me.lblFileNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lblFileNm.Location = New System.Drawing.Point(903, 23)
        Me.lblFileNm.Name = "lblFileNm"
        Me.lblFileNm.Size = New System.Drawing.Size(77, 13)
        Me.lblFileNm.TabIndex = 1
        Me.lblFileNm.TabStop = True
        Me.lblFileNm.Text = "ファイル名"
        Me.lblFileNm.Visible = False
        'spdMain
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 0)
        Me.spdMain.Name = "spdMain"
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
        Me.spdMain.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(1516, 179)
        Me.spdMain.TabIndex = 11
        Me.spdMain.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spdMain.SetViewportLeftColumn(0, 0, 6)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        'spdMain_Sheet1
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 520
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 1).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.Cells.Get(0, 3).CellType = CheckBoxCellType3
        Me.spdMain_Sheet1.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 3).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 8).StyleName = C_STYLENAME_TEXT
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 12345678901234L
        Me.spdMain_Sheet1.Cells.Get(0, 9).StyleName = C_STYLENAME_TEXT
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 12345678901234L
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 10).CellType = DateTimeCellType1
        Me.spdMain_Sheet1.Cells.Get(0, 10).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 11).StyleName = C_STYLENAME_TEXT
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 12345678901234L
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 18).StyleName = C_STYLENAME_TEXT
        Me.spdMain_Sheet1.Cells.Get(0, 18).Value = "9999999999"
        Me.spdMain_Sheet1.Cells.Get(0, 19).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 19).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 20).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 20).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 22).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 22).Value = "99999999X"
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 23).CellType = DateTimeCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 23).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 24).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 24).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 25).Value = "99,999,999,999"
        DateTimeCellType3.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType3.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType3.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 26).CellType = DateTimeCellType3
        Me.spdMain_Sheet1.Cells.Get(0, 26).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 27).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 27).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "公開区分ﾌﾗｸﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "公開"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "ｽﾃｰﾀｽﾌﾗｸﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "ｽﾃｰﾀｽ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "取引区分ﾌﾗｸﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "取引区分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "帳簿ID"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "最新帳簿ID"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "発行日時"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "取引先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "取引先名(ﾒｰﾙ宛名)"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "得意先名１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "得意先名２"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "敬称"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ)"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "ﾒｰﾙ許可"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "ｱｶｳﾝﾄ名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "処理PgId"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "帳簿種類"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "伝票ﾃﾞｰﾀNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "伝票番号"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "取引日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 24).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "ﾌｧｲﾙ名(ｸﾘｯｸしてﾀﾞｳﾝﾛｰﾄﾞ)"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 25).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "取引金額" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(税込)"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 26).Value = "初回ﾀﾞｳﾝﾛｰﾄﾞ日時"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 27).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 27).Value = "発行担当者"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 34.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "公開"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 37.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "ｽﾃｰﾀｽ"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 63.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "取引区分"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 68.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "帳簿ID"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 106.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "最新帳簿ID"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 106.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "発行日時"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 118.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "取引先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 108.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "取引先名(ﾒｰﾙ宛名)"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 139.0!
        Me.spdMain_Sheet1.Columns.Get(16).Label = "ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ)"
        Me.spdMain_Sheet1.Columns.Get(16).Width = 120.0!
        Me.spdMain_Sheet1.Columns.Get(17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(17).Label = "ﾒｰﾙ許可"
        Me.spdMain_Sheet1.Columns.Get(19).Label = "処理PgId"
        Me.spdMain_Sheet1.Columns.Get(19).Width = 77.0!
        Me.spdMain_Sheet1.Columns.Get(20).Label = "帳簿種類"
        Me.spdMain_Sheet1.Columns.Get(20).Width = 77.0!
        Me.spdMain_Sheet1.Columns.Get(22).Label = "伝票番号"
        Me.spdMain_Sheet1.Columns.Get(22).Width = 86.0!
        Me.spdMain_Sheet1.Columns.Get(23).Label = "取引日"
        Me.spdMain_Sheet1.Columns.Get(23).Width = 118.0!
        Me.spdMain_Sheet1.Columns.Get(24).Label = "ﾌｧｲﾙ名(ｸﾘｯｸしてﾀﾞｳﾝﾛｰﾄﾞ)"
        Me.spdMain_Sheet1.Columns.Get(24).Width = 180.0!
        Me.spdMain_Sheet1.Columns.Get(25).Label = "取引金額" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(税込)"
        Me.spdMain_Sheet1.Columns.Get(25).Width = 119.0!
        Me.spdMain_Sheet1.Columns.Get(26).Label = "初回ﾀﾞｳﾝﾛｰﾄﾞ日時"
        Me.spdMain_Sheet1.Columns.Get(26).Width = 156.0!
        Me.spdMain_Sheet1.Columns.Get(27).Label = "発行担当者"
        Me.spdMain_Sheet1.Columns.Get(27).Width = 100.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.FrozenColumnCount = 6
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        'lblSetumei
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'pnlSetumei
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 531)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1524, 35)
        Me.pnlSetumei.TabIndex = 49
        'Ani_ProgressRev1
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(455, 15)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(78, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        'pnlKensaku
        Me.pnlKensaku.Controls.Add(Me.pnlItiranJoken)
        Me.pnlKensaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKensaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKensaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlKensaku.Name = "pnlKensaku"
        Me.pnlKensaku.Size = New System.Drawing.Size(1522, 210)
        Me.pnlKensaku.TabIndex = 0
        'pnlItiranJoken
        Me.pnlItiranJoken.Controls.Add(Me.chkTeisiFukumu)
        Me.pnlItiranJoken.Controls.Add(Me.chkMail)
        Me.pnlItiranJoken.Controls.Add(Me.Label16)
        Me.pnlItiranJoken.Controls.Add(Me.txtDenNoTo)
        Me.pnlItiranJoken.Controls.Add(Me.txtDenNoFr)
        Me.pnlItiranJoken.Controls.Add(Me.lblNoUsed03)
        Me.pnlItiranJoken.Controls.Add(Me.txtKinTo)
        Me.pnlItiranJoken.Controls.Add(Me.Label33)
        Me.pnlItiranJoken.Controls.Add(Me.txtKinFr)
        Me.pnlItiranJoken.Controls.Add(Me.Label11)
        Me.pnlItiranJoken.Controls.Add(Me.Label7)
        Me.pnlItiranJoken.Controls.Add(Me.txtSirskCd)
        Me.pnlItiranJoken.Controls.Add(Me.lblSirskRm)
        Me.pnlItiranJoken.Controls.Add(Me.Label10)
        Me.pnlItiranJoken.Controls.Add(Me.Panel2)
        Me.pnlItiranJoken.Controls.Add(Me.Label1)
        Me.pnlItiranJoken.Controls.Add(Me.txtTokskCd)
        Me.pnlItiranJoken.Controls.Add(Me.lblTokskRm)
        Me.pnlItiranJoken.Controls.Add(Me.txtTorihikiYmd_To)
        Me.pnlItiranJoken.Controls.Add(Me.Label14)
        Me.pnlItiranJoken.Controls.Add(Me.txtTorihikiYmd_Fr)
        Me.pnlItiranJoken.Controls.Add(Me.Label15)
        Me.pnlItiranJoken.Controls.Add(Me.txtHakkoYmd_To)
        Me.pnlItiranJoken.Controls.Add(Me.Label12)
        Me.pnlItiranJoken.Controls.Add(Me.txtHakkoYmd_Fr)
        Me.pnlItiranJoken.Controls.Add(Me.Label13)
        Me.pnlItiranJoken.Controls.Add(Me.Label4)
        Me.pnlItiranJoken.Controls.Add(Me.Label5)
        Me.pnlItiranJoken.Controls.Add(Me.Panel1)
        Me.pnlItiranJoken.Controls.Add(Me.btnSearch)
        Me.pnlItiranJoken.Controls.Add(Me.Label9)
        Me.pnlItiranJoken.Controls.Add(Me.Label6)
        Me.pnlItiranJoken.Controls.Add(Me.PageNameText)
        Me.pnlItiranJoken.Controls.Add(Me.txtFileNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label8)
        Me.pnlItiranJoken.Controls.Add(Me.Label2)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.Panel4)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.txtTorihikiskNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.Label68)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(1522, 204)
        Me.pnlItiranJoken.TabIndex = 81
        'chkMail
        Me.chkMail.AutoSize = True
        Me.chkMail.Location = New System.Drawing.Point(40, 179)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.Size = New System.Drawing.Size(194, 17)
        Me.chkMail.TabIndex = 17
        Me.chkMail.Text = "公開通知メールを送信する"
        Me.chkMail.UseVisualStyleBackColor = True
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 161)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 12)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "通知メール設定"
        'txtDenNoTo
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenNoTo.DropDown.AllowDrop = False
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoTo.Location = New System.Drawing.Point(238, 107)
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoTo.TabIndex = 11
        'txtDenNoFr
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenNoFr.DropDown.AllowDrop = False
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoFr.Location = New System.Drawing.Point(117, 107)
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoFr.TabIndex = 10
        'lblNoUsed03
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(214, 110)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed03.TabIndex = 114
        Me.lblNoUsed03.Text = "～"
        'txtKinTo
        Me.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKinTo.HighlightText = True
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinTo.Location = New System.Drawing.Point(957, 83)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.orgDisableArrowKeys = False
        Me.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtKinTo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinTo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtKinTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKinTo.TabIndex = 9
        'DropDownButton10
        Me.DropDownButton10.Name = "DropDownButton10"
        'Label33
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(933, 86)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 109
        Me.Label33.Text = "～"
        'txtKinFr
        Me.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKinFr.HighlightText = True
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKinFr.Location = New System.Drawing.Point(828, 83)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.orgDisableArrowKeys = False
        Me.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtKinFr.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKinFr.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKinFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtKinFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKinFr.TabIndex = 8
        'DropDownButton7
        Me.DropDownButton7.Name = "DropDownButton7"
        'Label11
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(748, 82)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 19)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "取引金額"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label7
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(37, 107)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 19)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "伝票番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtSirskCd
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(828, 108)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 13
        Me.txtSirskCd.Text = "12345678901234"
        'lblSirskRm
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(959, 110)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 106
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        'Label10
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(748, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 19)
        Me.Label10.TabIndex = 105
        Me.Label10.Text = "仕入先"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Panel2
        Me.Panel2.Controls.Add(Me.radTorihikiKbn_in_site)
        Me.Panel2.Controls.Add(Me.radTorihikiKbn_All)
        Me.Panel2.Controls.Add(Me.radTorihikiKbn_tk)
        Me.Panel2.Controls.Add(Me.radTorihikiKbn_in)
        Me.Panel2.Location = New System.Drawing.Point(120, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(657, 19)
        Me.Panel2.TabIndex = 3
        'radTorihikiKbn_in_site
        Me.radTorihikiKbn_in_site.AutoSize = True
        Me.radTorihikiKbn_in_site.Location = New System.Drawing.Point(381, -1)
        Me.radTorihikiKbn_in_site.Name = "radTorihikiKbn_in_site"
        Me.radTorihikiKbn_in_site.Size = New System.Drawing.Size(270, 17)
        Me.radTorihikiKbn_in_site.TabIndex = 7
        Me.radTorihikiKbn_in_site.Text = "取引先から受領(ｻｲﾄからｱｯﾌﾟﾛｰﾄﾞのみ)"
        Me.radTorihikiKbn_in_site.UseVisualStyleBackColor = True
        Me.radTorihikiKbn_in_site.Visible = False
        'radTorihikiKbn_All
        Me.radTorihikiKbn_All.AutoSize = True
        Me.radTorihikiKbn_All.Checked = True
        Me.radTorihikiKbn_All.Location = New System.Drawing.Point(0, -1)
        Me.radTorihikiKbn_All.Name = "radTorihikiKbn_All"
        Me.radTorihikiKbn_All.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiKbn_All.TabIndex = 1
        Me.radTorihikiKbn_All.TabStop = True
        Me.radTorihikiKbn_All.Text = "全て"
        Me.radTorihikiKbn_All.UseVisualStyleBackColor = True
        'radTorihikiKbn_tk
        Me.radTorihikiKbn_tk.AutoSize = True
        Me.radTorihikiKbn_tk.Location = New System.Drawing.Point(69, -1)
        Me.radTorihikiKbn_tk.Name = "radTorihikiKbn_tk"
        Me.radTorihikiKbn_tk.Size = New System.Drawing.Size(109, 17)
        Me.radTorihikiKbn_tk.TabIndex = 2
        Me.radTorihikiKbn_tk.Text = "得意先へ発行"
        Me.radTorihikiKbn_tk.UseVisualStyleBackColor = True
        'radTorihikiKbn_in
        Me.radTorihikiKbn_in.AutoSize = True
        Me.radTorihikiKbn_in.Location = New System.Drawing.Point(196, -1)
        Me.radTorihikiKbn_in.Name = "radTorihikiKbn_in"
        Me.radTorihikiKbn_in.Size = New System.Drawing.Size(123, 17)
        Me.radTorihikiKbn_in.TabIndex = 3
        Me.radTorihikiKbn_in.Text = "取引先から受領"
        Me.radTorihikiKbn_in.UseVisualStyleBackColor = True
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(37, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "取引区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtTokskCd
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(464, 108)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 12
        Me.txtTokskCd.Text = "12345678901234"
        'lblTokskRm
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(595, 110)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 101
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        'txtTorihikiYmd_To
        Me.txtTorihikiYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTorihikiYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorihikiYmd_To.Location = New System.Drawing.Point(589, 82)
        Me.txtTorihikiYmd_To.Name = "txtTorihikiYmd_To"
        Me.txtTorihikiYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtTorihikiYmd_To.orgMaxValue = "9999/12/31"
        Me.txtTorihikiYmd_To.orgMinValue = "0001/01/01"
        Me.txtTorihikiYmd_To.PromptChar = " "c
        Me.txtTorihikiYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtTorihikiYmd_To.Spin.AllowSpin = False
        Me.txtTorihikiYmd_To.TabIndex = 7
        Me.txtTorihikiYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'Label14
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(565, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 19)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "～"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtTorihikiYmd_Fr
        Me.txtTorihikiYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTorihikiYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTorihikiYmd_Fr.Location = New System.Drawing.Point(464, 82)
        Me.txtTorihikiYmd_Fr.Name = "txtTorihikiYmd_Fr"
        Me.txtTorihikiYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtTorihikiYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtTorihikiYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtTorihikiYmd_Fr.PromptChar = " "c
        Me.txtTorihikiYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtTorihikiYmd_Fr.Spin.AllowSpin = False
        Me.txtTorihikiYmd_Fr.TabIndex = 6
        Me.txtTorihikiYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'Label15
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(384, 82)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 19)
        Me.Label15.TabIndex = 97
        Me.Label15.Text = "取引日"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtHakkoYmd_To
        Me.txtHakkoYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHakkoYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHakkoYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHakkoYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHakkoYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHakkoYmd_To.Location = New System.Drawing.Point(242, 82)
        Me.txtHakkoYmd_To.Name = "txtHakkoYmd_To"
        Me.txtHakkoYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtHakkoYmd_To.orgMaxValue = "9999/12/31"
        Me.txtHakkoYmd_To.orgMinValue = "0001/01/01"
        Me.txtHakkoYmd_To.PromptChar = " "c
        Me.txtHakkoYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtHakkoYmd_To.Spin.AllowSpin = False
        Me.txtHakkoYmd_To.TabIndex = 5
        Me.txtHakkoYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'Label12
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(217, 82)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 19)
        Me.Label12.TabIndex = 95
        Me.Label12.Text = "～"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtHakkoYmd_Fr
        Me.txtHakkoYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHakkoYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHakkoYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHakkoYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHakkoYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHakkoYmd_Fr.Location = New System.Drawing.Point(117, 82)
        Me.txtHakkoYmd_Fr.Name = "txtHakkoYmd_Fr"
        Me.txtHakkoYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Set]
        Me.txtHakkoYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtHakkoYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtHakkoYmd_Fr.PromptChar = " "c
        Me.txtHakkoYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtHakkoYmd_Fr.Spin.AllowSpin = False
        Me.txtHakkoYmd_Fr.TabIndex = 4
        Me.txtHakkoYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        'Label13
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(37, 82)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 19)
        Me.Label13.TabIndex = 93
        Me.Label13.Text = "発行日"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label4
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(384, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "ファイル名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label5
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(748, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "処理名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Panel1
        Me.Panel1.Controls.Add(Me.radStatus_All)
        Me.Panel1.Controls.Add(Me.radStatus_Yuko)
        Me.Panel1.Controls.Add(Me.radStatus_Muko)
        Me.Panel1.Location = New System.Drawing.Point(467, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 19)
        Me.Panel1.TabIndex = 1
        'radStatus_All
        Me.radStatus_All.AutoSize = True
        Me.radStatus_All.Checked = True
        Me.radStatus_All.Location = New System.Drawing.Point(0, -1)
        Me.radStatus_All.Name = "radStatus_All"
        Me.radStatus_All.Size = New System.Drawing.Size(53, 17)
        Me.radStatus_All.TabIndex = 1
        Me.radStatus_All.TabStop = True
        Me.radStatus_All.Text = "全て"
        Me.radStatus_All.UseVisualStyleBackColor = True
        'radStatus_Yuko
        Me.radStatus_Yuko.AutoSize = True
        Me.radStatus_Yuko.Location = New System.Drawing.Point(69, -1)
        Me.radStatus_Yuko.Name = "radStatus_Yuko"
        Me.radStatus_Yuko.Size = New System.Drawing.Size(53, 17)
        Me.radStatus_Yuko.TabIndex = 2
        Me.radStatus_Yuko.Text = "有効"
        Me.radStatus_Yuko.UseVisualStyleBackColor = True
        'radStatus_Muko
        Me.radStatus_Muko.AutoSize = True
        Me.radStatus_Muko.Location = New System.Drawing.Point(142, -1)
        Me.radStatus_Muko.Name = "radStatus_Muko"
        Me.radStatus_Muko.Size = New System.Drawing.Size(53, 17)
        Me.radStatus_Muko.TabIndex = 3
        Me.radStatus_Muko.Text = "無効"
        Me.radStatus_Muko.UseVisualStyleBackColor = True
        'btnSearch
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(998, 161)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(108, 30)
        Me.btnSearch.TabIndex = 18
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(929, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "を含む"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(656, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "を含む"
        'PageNameText
        Me.PageNameText.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.PageNameText.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.PageNameText.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.PageNameText.DropDown.AllowDrop = False
        Me.PageNameText.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.PageNameText.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.PageNameText.HighlightText = True
        Me.PageNameText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.PageNameText.Location = New System.Drawing.Point(828, 131)
        Me.PageNameText.MaxLength = 10
        Me.PageNameText.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.PageNameText.Name = "PageNameText"
        Me.PageNameText.Size = New System.Drawing.Size(99, 19)
        Me.PageNameText.TabIndex = 16
        Me.PageNameText.Text = "ＫＫＫＫＱ"
        'txtFileNm
        Me.txtFileNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFileNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFileNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFileNm.DropDown.AllowDrop = False
        Me.txtFileNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFileNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFileNm.HighlightText = True
        Me.txtFileNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFileNm.Location = New System.Drawing.Point(464, 132)
        Me.txtFileNm.MaxLength = 80
        Me.txtFileNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFileNm.Name = "txtFileNm"
        Me.txtFileNm.Size = New System.Drawing.Size(189, 19)
        Me.txtFileNm.TabIndex = 15
        Me.txtFileNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        'Label8
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(384, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "ステータス"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label2
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "取引先名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label3
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(384, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Panel4
        Me.Panel4.Controls.Add(Me.radKokaiKbn_All)
        Me.Panel4.Controls.Add(Me.KokaiKbnPrivateRadio)
        Me.Panel4.Controls.Add(Me.KokaiKbnPublicRadio)
        Me.Panel4.Location = New System.Drawing.Point(119, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(225, 19)
        Me.Panel4.TabIndex = 0
        'radKokaiKbn_All
        Me.radKokaiKbn_All.AutoSize = True
        Me.radKokaiKbn_All.Location = New System.Drawing.Point(0, -1)
        Me.radKokaiKbn_All.Name = "radKokaiKbn_All"
        Me.radKokaiKbn_All.Size = New System.Drawing.Size(53, 17)
        Me.radKokaiKbn_All.TabIndex = 1
        Me.radKokaiKbn_All.Text = "全て"
        Me.radKokaiKbn_All.UseVisualStyleBackColor = True
        'KokaiKbnPrivateRadio
        Me.KokaiKbnPrivateRadio.AutoSize = True
        Me.KokaiKbnPrivateRadio.Location = New System.Drawing.Point(69, -1)
        Me.KokaiKbnPrivateRadio.Name = "KokaiKbnPrivateRadio"
        Me.KokaiKbnPrivateRadio.Size = New System.Drawing.Size(67, 17)
        Me.KokaiKbnPrivateRadio.TabIndex = 2
        Me.KokaiKbnPrivateRadio.Text = "非公開"
        Me.KokaiKbnPrivateRadio.UseVisualStyleBackColor = True
        'KokaiKbnPublicRadio
        Me.KokaiKbnPublicRadio.AutoSize = True
        Me.KokaiKbnPublicRadio.Checked = True
        Me.KokaiKbnPublicRadio.Location = New System.Drawing.Point(142, -1)
        Me.KokaiKbnPublicRadio.Name = "KokaiKbnPublicRadio"
        Me.KokaiKbnPublicRadio.Size = New System.Drawing.Size(53, 17)
        Me.KokaiKbnPublicRadio.TabIndex = 3
        Me.KokaiKbnPublicRadio.TabStop = True
        Me.KokaiKbnPublicRadio.Text = "公開"
        Me.KokaiKbnPublicRadio.UseVisualStyleBackColor = True
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(312, 133)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        'txtTorihikiskNm
        Me.txtTorihikiskNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTorihikiskNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTorihikiskNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiskNm.DropDown.AllowDrop = False
        Me.txtTorihikiskNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTorihikiskNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTorihikiskNm.HighlightText = True
        Me.txtTorihikiskNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTorihikiskNm.Location = New System.Drawing.Point(117, 131)
        Me.txtTorihikiskNm.MaxLength = 80
        Me.txtTorihikiskNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTorihikiskNm.Name = "txtTorihikiskNm"
        Me.txtTorihikiskNm.Size = New System.Drawing.Size(190, 19)
        Me.txtTorihikiskNm.TabIndex = 14
        Me.txtTorihikiskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "検索条件"
        'Label68
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(37, 32)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 19)
        Me.Label68.TabIndex = 75
        Me.Label68.Text = "公開区分"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.pnlItiranBd)
        Me.GroupBox1.Controls.Add(Me.pnlItiranHd)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBox1.Location = New System.Drawing.Point(0, 210)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1522, 243)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "電子帳簿一覧"
        'pnlItiranHd
        Me.pnlItiranHd.Controls.Add(Me.btnAllKokai)
        Me.pnlItiranHd.Controls.Add(Me.lblDataCnt)
        Me.pnlItiranHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlItiranHd.Name = "pnlItiranHd"
        Me.pnlItiranHd.Size = New System.Drawing.Size(1516, 45)
        Me.pnlItiranHd.TabIndex = 0
        'btnAllKokai
        Me.btnAllKokai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllKokai.ForeColor = System.Drawing.Color.White
        Me.btnAllKokai.Location = New System.Drawing.Point(828, 9)
        Me.btnAllKokai.Name = "btnAllKokai"
        Me.btnAllKokai.Size = New System.Drawing.Size(180, 30)
        Me.btnAllKokai.TabIndex = 85
        Me.btnAllKokai.Text = "非公開をすべて公開に"
        Me.btnAllKokai.UseVisualStyleBackColor = False
        'lblDataCnt
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(3, 3)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 84
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'chkTeisiFukumu
        Me.chkTeisiFukumu.AutoSize = True
        Me.chkTeisiFukumu.Location = New System.Drawing.Point(751, 33)
        Me.chkTeisiFukumu.Name = "chkTeisiFukumu"
        Me.chkTeisiFukumu.Size = New System.Drawing.Size(278, 17)
        Me.chkTeisiFukumu.TabIndex = 2
        Me.chkTeisiFukumu.Text = "利用区分が停止中のアカウントも含める"
        Me.chkTeisiFukumu.UseVisualStyleBackColor = True
        'PublicationSettingsForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1524, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PublicationSettingsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiranBd.ResumeLayout(False)
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlKensaku.ResumeLayout(False)
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHakkoYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHakkoYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PageNameText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtTorihikiskNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlItiranHd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
