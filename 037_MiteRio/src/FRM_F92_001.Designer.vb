Partial Class FRM_F92_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F92_001))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.pnlItiranBd = New System.Windows.Forms.Panel()
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranMailAddress = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranTokskRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlKensaku = New System.Windows.Forms.Panel()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.btnMailTest = New System.Windows.Forms.Button()
        Me.chkMail = New System.Windows.Forms.CheckBox()
        Me.chkMailBccAri = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtRenkeiYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRenkeiYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTrkYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTrkYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMailAddress_Main = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radRiyoKbn_All = New MiteRio.Ctl_ColorRadio()
        Me.radRiyoKbn_Riyo = New MiteRio.Ctl_ColorRadio()
        Me.radRiyoKbn_Teisi = New MiteRio.Ctl_ColorRadio()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAccountNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.radRenkeiKbn_Nasi = New MiteRio.Ctl_ColorRadio()
        Me.radRenkeiKbn_All = New MiteRio.Ctl_ColorRadio()
        Me.radRenkeiKbn_Sumi = New MiteRio.Ctl_ColorRadio()
        Me.radRenkeiKbn_Mi = New MiteRio.Ctl_ColorRadio()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTokskNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btnAllMiRenkei = New System.Windows.Forms.Button()
        Me.btnAllRenkei = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlItiranHd = New System.Windows.Forms.Panel()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.chkMailNashiJogai = New System.Windows.Forms.CheckBox()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiranBd.SuspendLayout()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTokskRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlKensaku.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRenkeiYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRenkeiYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrkYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrkYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMailAddress_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtAccountNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskRm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.txtTokskNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnlItiranHd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.Size = New System.Drawing.Size(1098, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.Text = ""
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
        Me.btnF10.Text = "ﾒｰﾙ再送"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1098, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "WebReportアカウント追加"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.GroupBox1)
        Me.pnl1.Controls.Add(Me.pnlKensaku)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 40)
        Me.pnl1.Size = New System.Drawing.Size(1082, 443)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiranBd
        '
        Me.pnlItiranBd.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiranBd.Controls.Add(Me.txtItiranMailAddress)
        Me.pnlItiranBd.Controls.Add(Me.txtItiranTokskRm)
        Me.pnlItiranBd.Controls.Add(Me.spdMaster)
        Me.pnlItiranBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItiranBd.Location = New System.Drawing.Point(3, 53)
        Me.pnlItiranBd.Name = "pnlItiranBd"
        Me.pnlItiranBd.Size = New System.Drawing.Size(1074, 155)
        Me.pnlItiranBd.TabIndex = 1
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(128, 12)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 0
        Me.cboItiranCombo.Visible = False
        '
        'txtItiranMailAddress
        '
        Me.txtItiranMailAddress.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranMailAddress.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranMailAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMailAddress.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMailAddress.DropDown.AllowDrop = False
        Me.txtItiranMailAddress.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranMailAddress.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranMailAddress.Format = "Aa9#@"
        Me.txtItiranMailAddress.HighlightText = True
        Me.txtItiranMailAddress.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranMailAddress.Location = New System.Drawing.Point(240, 16)
        Me.txtItiranMailAddress.MaxLength = 100
        Me.txtItiranMailAddress.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMailAddress.Name = "txtItiranMailAddress"
        Me.txtItiranMailAddress.Size = New System.Drawing.Size(221, 20)
        Me.txtItiranMailAddress.TabIndex = 5
        Me.txtItiranMailAddress.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        Me.txtItiranMailAddress.Visible = False
        '
        'txtItiranTokskRm
        '
        Me.txtItiranTokskRm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranTokskRm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranTokskRm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTokskRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranTokskRm.DropDown.AllowDrop = False
        Me.txtItiranTokskRm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranTokskRm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranTokskRm.HighlightText = True
        Me.txtItiranTokskRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranTokskRm.Location = New System.Drawing.Point(562, 16)
        Me.txtItiranTokskRm.MaxLength = 40
        Me.txtItiranTokskRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranTokskRm.Name = "txtItiranTokskRm"
        Me.txtItiranTokskRm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranTokskRm.TabIndex = 6
        Me.txtItiranTokskRm.Text = "得意先略名"
        Me.txtItiranTokskRm.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0"
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(17, 37)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle3.BackColor = System.Drawing.Color.Empty
        NamedStyle3.CellType = CheckBoxCellType1
        NamedStyle3.ForeColor = System.Drawing.Color.Empty
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.Locked = False
        NamedStyle3.Renderer = CheckBoxCellType1
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = TextCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.Locked = True
        NamedStyle1.Renderer = TextCellType1
        NamedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle3, NamedStyle1})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 356)
        Me.spdMaster.TabIndex = 11
        Me.spdMaster.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMaster.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMaster.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spdMaster.SetViewportLeftColumn(0, 0, 3)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 508
        Me.spdMaster_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 3).StyleName = C_STYLENAME_TEXT
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = 12345678901234L
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = CType(2, FarPoint.Win.Spread.CellType.DateTimeFormat)
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 8).CellType = DateTimeCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 11).Locked = False
        Me.spdMaster_Sheet1.Cells.Get(0, 11).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 12).Locked = False
        Me.spdMaster_Sheet1.Cells.Get(0, 12).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 13).StyleName = C_STYLENAME_TEXT
        Me.spdMaster_Sheet1.Cells.Get(0, 13).Value = "9999999999"
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = CType(2, FarPoint.Win.Spread.CellType.DateTimeFormat)
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 14).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 14).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 8
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ふくろう販売"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "得意先名１、２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "登録日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).ColumnSpan = 6
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "WebReport"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "メールアドレス(メイン)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "得意先略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "ｱｶｳﾝﾄ名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "連携日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "連携区分フラグ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "連携区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "得意先名（メール宛名）"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "得意先名１"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "得意先名２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "敬称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "登録日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "利用区分フラグ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "利用区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "メールアドレス(メイン)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "得意先略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "ｱｶｳﾝﾄ名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "連携日"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 25.0!
        Me.spdMaster_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "連携区分フラグ"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 73.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "連携区分"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 72.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 110.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "得意先名（メール宛名）"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 278.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "登録日"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 118.0!
        Me.spdMaster_Sheet1.Columns.Get(9).Label = "利用区分フラグ"
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 73.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "利用区分"
        Me.spdMaster_Sheet1.Columns.Get(10).Width = 72.0!
        Me.spdMaster_Sheet1.Columns.Get(11).Label = "メールアドレス(メイン)"
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 186.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "得意先略名"
        Me.spdMaster_Sheet1.Columns.Get(12).Width = 148.0!
        Me.spdMaster_Sheet1.Columns.Get(13).Label = "ｱｶｳﾝﾄ名"
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 125.0!
        Me.spdMaster_Sheet1.Columns.Get(14).Label = "連携日"
        Me.spdMaster_Sheet1.Columns.Get(14).Width = 111.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.FrozenColumnCount = 3
        Me.spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMaster_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.DarkGray)
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblSetumei
        '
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
        Me.pnlSetumei.Size = New System.Drawing.Size(1098, 35)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(455, 15)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(78, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlKensaku
        '
        Me.pnlKensaku.Controls.Add(Me.pnlItiranJoken)
        Me.pnlKensaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKensaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKensaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlKensaku.Name = "pnlKensaku"
        Me.pnlKensaku.Size = New System.Drawing.Size(1080, 230)
        Me.pnlKensaku.TabIndex = 0
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Controls.Add(Me.chkMailNashiJogai)
        Me.pnlItiranJoken.Controls.Add(Me.btnMailTest)
        Me.pnlItiranJoken.Controls.Add(Me.chkMail)
        Me.pnlItiranJoken.Controls.Add(Me.chkMailBccAri)
        Me.pnlItiranJoken.Controls.Add(Me.Label16)
        Me.pnlItiranJoken.Controls.Add(Me.txtTokskCd)
        Me.pnlItiranJoken.Controls.Add(Me.lblTokskRm)
        Me.pnlItiranJoken.Controls.Add(Me.txtRenkeiYmd_To)
        Me.pnlItiranJoken.Controls.Add(Me.Label14)
        Me.pnlItiranJoken.Controls.Add(Me.txtRenkeiYmd_Fr)
        Me.pnlItiranJoken.Controls.Add(Me.Label15)
        Me.pnlItiranJoken.Controls.Add(Me.txtTrkYmd_To)
        Me.pnlItiranJoken.Controls.Add(Me.Label12)
        Me.pnlItiranJoken.Controls.Add(Me.txtTrkYmd_Fr)
        Me.pnlItiranJoken.Controls.Add(Me.Label13)
        Me.pnlItiranJoken.Controls.Add(Me.Label10)
        Me.pnlItiranJoken.Controls.Add(Me.Label11)
        Me.pnlItiranJoken.Controls.Add(Me.txtMailAddress_Main)
        Me.pnlItiranJoken.Controls.Add(Me.Label4)
        Me.pnlItiranJoken.Controls.Add(Me.Label5)
        Me.pnlItiranJoken.Controls.Add(Me.Panel1)
        Me.pnlItiranJoken.Controls.Add(Me.btnSearch)
        Me.pnlItiranJoken.Controls.Add(Me.Label9)
        Me.pnlItiranJoken.Controls.Add(Me.Label6)
        Me.pnlItiranJoken.Controls.Add(Me.txtAccountNm)
        Me.pnlItiranJoken.Controls.Add(Me.txtTokskRm)
        Me.pnlItiranJoken.Controls.Add(Me.Label7)
        Me.pnlItiranJoken.Controls.Add(Me.Label8)
        Me.pnlItiranJoken.Controls.Add(Me.Label2)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.Panel4)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.txtTokskNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.Label68)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(1080, 224)
        Me.pnlItiranJoken.TabIndex = 81
        '
        'btnMailTest
        '
        Me.btnMailTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMailTest.ForeColor = System.Drawing.Color.White
        Me.btnMailTest.Location = New System.Drawing.Point(953, 3)
        Me.btnMailTest.Name = "btnMailTest"
        Me.btnMailTest.Size = New System.Drawing.Size(108, 30)
        Me.btnMailTest.TabIndex = 125
        Me.btnMailTest.TabStop = False
        Me.btnMailTest.Text = "ﾒｰﾙ送信ﾃｽﾄ"
        Me.btnMailTest.UseVisualStyleBackColor = False
        '
        'chkMail
        '
        Me.chkMail.AutoSize = True
        Me.chkMail.Location = New System.Drawing.Point(40, 195)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.Size = New System.Drawing.Size(264, 17)
        Me.chkMail.TabIndex = 12
        Me.chkMail.Text = "アカウント追加通知メールを送信する"
        Me.chkMail.UseVisualStyleBackColor = True
        '
        'chkMailBccAri
        '
        Me.chkMailBccAri.AutoSize = True
        Me.chkMailBccAri.Location = New System.Drawing.Point(337, 195)
        Me.chkMailBccAri.Name = "chkMailBccAri"
        Me.chkMailBccAri.Size = New System.Drawing.Size(313, 17)
        Me.chkMailBccAri.TabIndex = 13
        Me.chkMailBccAri.Text = "通知メールのBCC(送信元アドレス)を指定する"
        Me.chkMailBccAri.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 175)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 12)
        Me.Label16.TabIndex = 124
        Me.Label16.Text = "通知メール設定"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(118, 62)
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
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 2
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(249, 64)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 101
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtRenkeiYmd_To
        '
        Me.txtRenkeiYmd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtRenkeiYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRenkeiYmd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtRenkeiYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRenkeiYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenkeiYmd_To.Location = New System.Drawing.Point(971, 148)
        Me.txtRenkeiYmd_To.Name = "txtRenkeiYmd_To"
        Me.txtRenkeiYmd_To.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtRenkeiYmd_To.orgMaxValue = "9999/12/31"
        Me.txtRenkeiYmd_To.orgMinValue = "0001/01/01"
        Me.txtRenkeiYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRenkeiYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtRenkeiYmd_To.Spin.AllowSpin = False
        Me.txtRenkeiYmd_To.TabIndex = 11
        Me.txtRenkeiYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(947, 148)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 21)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "～"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRenkeiYmd_Fr
        '
        Me.txtRenkeiYmd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtRenkeiYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRenkeiYmd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtRenkeiYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRenkeiYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenkeiYmd_Fr.Location = New System.Drawing.Point(846, 148)
        Me.txtRenkeiYmd_Fr.Name = "txtRenkeiYmd_Fr"
        Me.txtRenkeiYmd_Fr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtRenkeiYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtRenkeiYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtRenkeiYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRenkeiYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtRenkeiYmd_Fr.Spin.AllowSpin = False
        Me.txtRenkeiYmd_Fr.TabIndex = 10
        Me.txtRenkeiYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(766, 148)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 19)
        Me.Label15.TabIndex = 97
        Me.Label15.Text = "連携日"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTrkYmd_To
        '
        Me.txtTrkYmd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTrkYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTrkYmd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTrkYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTrkYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTrkYmd_To.Location = New System.Drawing.Point(971, 62)
        Me.txtTrkYmd_To.Name = "txtTrkYmd_To"
        Me.txtTrkYmd_To.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTrkYmd_To.orgMaxValue = "9999/12/31"
        Me.txtTrkYmd_To.orgMinValue = "0001/01/01"
        Me.txtTrkYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTrkYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtTrkYmd_To.Spin.AllowSpin = False
        Me.txtTrkYmd_To.TabIndex = 5
        Me.txtTrkYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(946, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 21)
        Me.Label12.TabIndex = 95
        Me.Label12.Text = "～"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTrkYmd_Fr
        '
        Me.txtTrkYmd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTrkYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTrkYmd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTrkYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTrkYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTrkYmd_Fr.Location = New System.Drawing.Point(846, 62)
        Me.txtTrkYmd_Fr.Name = "txtTrkYmd_Fr"
        Me.txtTrkYmd_Fr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtTrkYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtTrkYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtTrkYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTrkYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtTrkYmd_Fr.Spin.AllowSpin = False
        Me.txtTrkYmd_Fr.TabIndex = 4
        Me.txtTrkYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(766, 62)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 19)
        Me.Label13.TabIndex = 93
        Me.Label13.Text = "登録日"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(431, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 19)
        Me.Label10.TabIndex = 92
        Me.Label10.Text = "ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(703, 125)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 91
        Me.Label11.Text = "を含む"
        '
        'txtMailAddress_Main
        '
        Me.txtMailAddress_Main.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtMailAddress_Main.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtMailAddress_Main.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMailAddress_Main.DropDown.AllowDrop = False
        Me.txtMailAddress_Main.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtMailAddress_Main.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtMailAddress_Main.HighlightText = True
        Me.txtMailAddress_Main.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMailAddress_Main.Location = New System.Drawing.Point(543, 122)
        Me.txtMailAddress_Main.MaxLength = 80
        Me.txtMailAddress_Main.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMailAddress_Main.Name = "txtMailAddress_Main"
        Me.txtMailAddress_Main.Size = New System.Drawing.Size(157, 19)
        Me.txtMailAddress_Main.TabIndex = 7
        Me.txtMailAddress_Main.Text = "9999"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(431, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "得意先略名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(39, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "ｱｶｳﾝﾄ名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radRiyoKbn_All)
        Me.Panel1.Controls.Add(Me.radRiyoKbn_Riyo)
        Me.Panel1.Controls.Add(Me.radRiyoKbn_Teisi)
        Me.Panel1.Location = New System.Drawing.Point(122, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 19)
        Me.Panel1.TabIndex = 6
        '
        'radRiyoKbn_All
        '
        Me.radRiyoKbn_All.AutoSize = True
        Me.radRiyoKbn_All.Checked = True
        Me.radRiyoKbn_All.Location = New System.Drawing.Point(0, -1)
        Me.radRiyoKbn_All.Name = "radRiyoKbn_All"
        Me.radRiyoKbn_All.Size = New System.Drawing.Size(53, 17)
        Me.radRiyoKbn_All.TabIndex = 1
        Me.radRiyoKbn_All.TabStop = True
        Me.radRiyoKbn_All.Text = "全て"
        Me.radRiyoKbn_All.UseVisualStyleBackColor = True
        '
        'radRiyoKbn_Riyo
        '
        Me.radRiyoKbn_Riyo.AutoSize = True
        Me.radRiyoKbn_Riyo.Location = New System.Drawing.Point(69, -1)
        Me.radRiyoKbn_Riyo.Name = "radRiyoKbn_Riyo"
        Me.radRiyoKbn_Riyo.Size = New System.Drawing.Size(67, 17)
        Me.radRiyoKbn_Riyo.TabIndex = 2
        Me.radRiyoKbn_Riyo.Text = "利用中"
        Me.radRiyoKbn_Riyo.UseVisualStyleBackColor = True
        '
        'radRiyoKbn_Teisi
        '
        Me.radRiyoKbn_Teisi.AutoSize = True
        Me.radRiyoKbn_Teisi.Location = New System.Drawing.Point(142, -1)
        Me.radRiyoKbn_Teisi.Name = "radRiyoKbn_Teisi"
        Me.radRiyoKbn_Teisi.Size = New System.Drawing.Size(67, 17)
        Me.radRiyoKbn_Teisi.TabIndex = 3
        Me.radRiyoKbn_Teisi.Text = "停止中"
        Me.radRiyoKbn_Teisi.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(953, 187)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(108, 30)
        Me.btnSearch.TabIndex = 14
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(261, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "を含む"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(703, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "を含む"
        '
        'txtAccountNm
        '
        Me.txtAccountNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtAccountNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtAccountNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAccountNm.DropDown.AllowDrop = False
        Me.txtAccountNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtAccountNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtAccountNm.HighlightText = True
        Me.txtAccountNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAccountNm.Location = New System.Drawing.Point(119, 146)
        Me.txtAccountNm.MaxLength = 80
        Me.txtAccountNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAccountNm.Name = "txtAccountNm"
        Me.txtAccountNm.Size = New System.Drawing.Size(136, 19)
        Me.txtAccountNm.TabIndex = 8
        Me.txtAccountNm.Text = "9999"
        '
        'txtTokskRm
        '
        Me.txtTokskRm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskRm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskRm.DropDown.AllowDrop = False
        Me.txtTokskRm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskRm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskRm.HighlightText = True
        Me.txtTokskRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskRm.Location = New System.Drawing.Point(511, 149)
        Me.txtTokskRm.MaxLength = 80
        Me.txtTokskRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskRm.Name = "txtTokskRm"
        Me.txtTokskRm.Size = New System.Drawing.Size(189, 19)
        Me.txtTokskRm.TabIndex = 9
        Me.txtTokskRm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(167, 12)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "WebReportアカウント検索条件"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(39, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "利用区分"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(431, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "得意先名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(38, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.radRenkeiKbn_Nasi)
        Me.Panel4.Controls.Add(Me.radRenkeiKbn_All)
        Me.Panel4.Controls.Add(Me.radRenkeiKbn_Sumi)
        Me.Panel4.Controls.Add(Me.radRenkeiKbn_Mi)
        Me.Panel4.Location = New System.Drawing.Point(119, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(300, 19)
        Me.Panel4.TabIndex = 0
        '
        'radRenkeiKbn_Nasi
        '
        Me.radRenkeiKbn_Nasi.AutoSize = True
        Me.radRenkeiKbn_Nasi.Location = New System.Drawing.Point(215, 0)
        Me.radRenkeiKbn_Nasi.Name = "radRenkeiKbn_Nasi"
        Me.radRenkeiKbn_Nasi.Size = New System.Drawing.Size(81, 17)
        Me.radRenkeiKbn_Nasi.TabIndex = 4
        Me.radRenkeiKbn_Nasi.Text = "連携なし"
        Me.radRenkeiKbn_Nasi.UseVisualStyleBackColor = True
        '
        'radRenkeiKbn_All
        '
        Me.radRenkeiKbn_All.AutoSize = True
        Me.radRenkeiKbn_All.Location = New System.Drawing.Point(0, -1)
        Me.radRenkeiKbn_All.Name = "radRenkeiKbn_All"
        Me.radRenkeiKbn_All.Size = New System.Drawing.Size(53, 17)
        Me.radRenkeiKbn_All.TabIndex = 1
        Me.radRenkeiKbn_All.Text = "全て"
        Me.radRenkeiKbn_All.UseVisualStyleBackColor = True
        '
        'radRenkeiKbn_Sumi
        '
        Me.radRenkeiKbn_Sumi.AutoSize = True
        Me.radRenkeiKbn_Sumi.Location = New System.Drawing.Point(69, -1)
        Me.radRenkeiKbn_Sumi.Name = "radRenkeiKbn_Sumi"
        Me.radRenkeiKbn_Sumi.Size = New System.Drawing.Size(67, 17)
        Me.radRenkeiKbn_Sumi.TabIndex = 2
        Me.radRenkeiKbn_Sumi.Text = "連携中"
        Me.radRenkeiKbn_Sumi.UseVisualStyleBackColor = True
        '
        'radRenkeiKbn_Mi
        '
        Me.radRenkeiKbn_Mi.AutoSize = True
        Me.radRenkeiKbn_Mi.Checked = True
        Me.radRenkeiKbn_Mi.Location = New System.Drawing.Point(142, -1)
        Me.radRenkeiKbn_Mi.Name = "radRenkeiKbn_Mi"
        Me.radRenkeiKbn_Mi.Size = New System.Drawing.Size(67, 17)
        Me.radRenkeiKbn_Mi.TabIndex = 3
        Me.radRenkeiKbn_Mi.TabStop = True
        Me.radRenkeiKbn_Mi.Text = "未連携"
        Me.radRenkeiKbn_Mi.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(706, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        '
        'txtTokskNm
        '
        Me.txtTokskNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm.DropDown.AllowDrop = False
        Me.txtTokskNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskNm.HighlightText = True
        Me.txtTokskNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm.Location = New System.Drawing.Point(511, 62)
        Me.txtTokskNm.MaxLength = 80
        Me.txtTokskNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskNm.Name = "txtTokskNm"
        Me.txtTokskNm.Size = New System.Drawing.Size(190, 19)
        Me.txtTokskNm.TabIndex = 3
        Me.txtTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 12)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "ふくろう販売検索条件"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(37, 32)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 19)
        Me.Label68.TabIndex = 75
        Me.Label68.Text = "連携区分"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAllMiRenkei
        '
        Me.btnAllMiRenkei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllMiRenkei.ForeColor = System.Drawing.Color.White
        Me.btnAllMiRenkei.Location = New System.Drawing.Point(645, 3)
        Me.btnAllMiRenkei.Name = "btnAllMiRenkei"
        Me.btnAllMiRenkei.Size = New System.Drawing.Size(180, 30)
        Me.btnAllMiRenkei.TabIndex = 83
        Me.btnAllMiRenkei.Text = "連携をすべて未連携に"
        Me.btnAllMiRenkei.UseVisualStyleBackColor = False
        '
        'btnAllRenkei
        '
        Me.btnAllRenkei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllRenkei.ForeColor = System.Drawing.Color.White
        Me.btnAllRenkei.Location = New System.Drawing.Point(432, 3)
        Me.btnAllRenkei.Name = "btnAllRenkei"
        Me.btnAllRenkei.Size = New System.Drawing.Size(180, 30)
        Me.btnAllRenkei.TabIndex = 82
        Me.btnAllRenkei.Text = "未連携をすべて連携に"
        Me.btnAllRenkei.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnlItiranBd)
        Me.GroupBox1.Controls.Add(Me.pnlItiranHd)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBox1.Location = New System.Drawing.Point(0, 230)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1080, 211)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "WebReport連携一覧"
        '
        'pnlItiranHd
        '
        Me.pnlItiranHd.Controls.Add(Me.lblDataCnt)
        Me.pnlItiranHd.Controls.Add(Me.btnAllMiRenkei)
        Me.pnlItiranHd.Controls.Add(Me.btnAllRenkei)
        Me.pnlItiranHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlItiranHd.Name = "pnlItiranHd"
        Me.pnlItiranHd.Size = New System.Drawing.Size(1074, 37)
        Me.pnlItiranHd.TabIndex = 0
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(8, 9)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 85
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkMailNashiJogai
        '
        Me.chkMailNashiJogai.AutoSize = True
        Me.chkMailNashiJogai.Location = New System.Drawing.Point(434, 33)
        Me.chkMailNashiJogai.Name = "chkMailNashiJogai"
        Me.chkMailNashiJogai.Size = New System.Drawing.Size(320, 17)
        Me.chkMailNashiJogai.TabIndex = 1
        Me.chkMailNashiJogai.Text = "得意先登録でメールアドレスが空白は除外する"
        Me.chkMailNashiJogai.UseVisualStyleBackColor = True
        '
        'FRM_F92_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1098, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F92_001"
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
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTokskRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlKensaku.ResumeLayout(False)
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRenkeiYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRenkeiYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrkYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrkYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMailAddress_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtAccountNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskRm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtTokskNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlItiranHd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
