Partial Class FRM_M24_001
    Inherits FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim namedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim checkBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim namedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(Me.C_STYLENAME_TEXT)
        Dim textCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxValue1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M24_001))
        Dim DateTimeType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranNm = New Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New Ctl_GcColorText(Me.components)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.txtItiranBankCd = New Ctl_GcColorText(Me.components)
        Me.txtItiranSitenCd = New Ctl_GcColorText(Me.components)
        Me.txtItiranKozaNo = New Ctl_GcColorText(Me.components)
        Me.cboItiranCombo = New Ctl_GcColorCombo(Me.components)
        Me.txtItiranBankKm = New Ctl_GcColorText(Me.components)
        Me.txtItiranSitenKm = New Ctl_GcColorText(Me.components)
        Me.txtItiranKanameigi = New Ctl_GcColorText(Me.components)
        Me.txtItiranYayoiHjo = New Ctl_GcColorText(Me.components)
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoHjo = New Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoHjo_i = New Ctl_GcColorText(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtSearch_BankCd = New Ctl_GcColorText(Me.components)
        Me.txtItiranDaijinHjo = New Ctl_GcColorText(Me.components)
        Me.txtItiranHikiFileNm = New Ctl_GcColorText(Me.components)
        Me.txtItiranItakuNm = New Ctl_GcColorText(Me.components)
        Me.txtItiranItakuCd = New Ctl_GcColorText(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtSearch_KozaKm = New Ctl_GcColorText(Me.components)
        Me.txtSearch_SitenKm = New Ctl_GcColorText(Me.components)
        Me.txtSearch_BankKm = New Ctl_GcColorText(Me.components)
        Me.txtSearch_KozaNo = New Ctl_GcColorText(Me.components)
        Me.txtSearch_SitenCd = New Ctl_GcColorText(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtItiranFbIraiCd = New Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtItiranBankCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranSitenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKozaNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBankKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranSitenKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKanameigi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoHjo_i, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_BankCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHikiFileNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranItakuNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranItakuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.txtSearch_KozaKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_SitenKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_BankKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_KozaNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch_SitenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranFbIraiCd, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnF11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF11.Text = "振込料入力"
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
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "口座登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtItiranFbIraiCd)
        Me.pnl1.Controls.Add(Me.txtItiranHikiFileNm)
        Me.pnl1.Controls.Add(Me.txtItiranItakuNm)
        Me.pnl1.Controls.Add(Me.txtItiranItakuCd)
        Me.pnl1.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnl1.Controls.Add(Me.txtItiranBugyoHjo_i)
        Me.pnl1.Controls.Add(Me.txtItiranBugyoHjo)
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.txtItiranKanameigi)
        Me.pnl1.Controls.Add(Me.txtItiranSitenKm)
        Me.pnl1.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnl1.Controls.Add(Me.txtItiranBankKm)
        Me.pnl1.Controls.Add(Me.cboItiranCombo)
        Me.pnl1.Controls.Add(Me.txtItiranKozaNo)
        Me.pnl1.Controls.Add(Me.txtItiranSitenCd)
        Me.pnl1.Controls.Add(Me.txtItiranBankCd)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(0, 127)
        Me.spdMaster.Name = "spdMaster"
        namedStyle1.BackColor = System.Drawing.Color.Empty
        namedStyle1.CellType = checkBoxCellType1
        namedStyle1.ForeColor = System.Drawing.Color.Empty
        namedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        namedStyle1.Locked = False
        namedStyle1.Renderer = checkBoxCellType1
        namedStyle2.BackColor = System.Drawing.Color.Empty
        namedStyle2.CellType = textCellType1
        namedStyle2.ForeColor = System.Drawing.Color.Empty
        namedStyle2.Locked = True
        namedStyle2.Renderer = textCellType1
        namedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {namedStyle1, namedStyle2})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 272)
        Me.spdMaster.TabIndex = 13
        Me.spdMaster.SetViewportLeftColumn(0, 0, 4)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 519
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxValue1
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = 1234
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = 123
        Me.spdMaster_Sheet1.Cells.Get(0, 7).Value = "ＫＫ"
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = 1234567890
        Me.spdMaster_Sheet1.Cells.Get(0, 9).Value = "KKKKQKKKKQKKKKQ"
        Me.spdMaster_Sheet1.Cells.Get(0, 10).Value = "KKKKQKKKKQKKKKQ"
        Me.spdMaster_Sheet1.Cells.Get(0, 11).Value = "KKKKQKKKKQKKKKQKKKKQ"
        Me.spdMaster_Sheet1.Cells.Get(0, 12).Value = 1234567890
        Me.spdMaster_Sheet1.Cells.Get(0, 16).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        DateTimeType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 22).CellType = DateTimeType1
        Me.spdMaster_Sheet1.Cells.Get(0, 22).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 23).CellType = DateTimeType2
        Me.spdMaster_Sheet1.Cells.Get(0, 23).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 24).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "口座名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "銀行ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "支店ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "口座種別（値）"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "口座種別"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "口座番号"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "銀行カナ名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "支店カナ名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "口座カナ名義"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "振込依頼人ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "委託者ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "委託者名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "振替依頼ﾌｧｲﾙ名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "弥生補助"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "奉行補助" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "奉行補助" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "大蔵大臣補助"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "使用区分（値）"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "使用区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 73.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "口座名"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 224.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "銀行ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 67.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "支店ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 66.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "口座種別（値）"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 66.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "口座種別"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 69.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "口座番号"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 90.0!
        Me.spdMaster_Sheet1.Columns.Get(9).Label = "銀行カナ名"
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 120.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "支店カナ名"
        Me.spdMaster_Sheet1.Columns.Get(10).Width = 120.0!
        Me.spdMaster_Sheet1.Columns.Get(11).Label = "口座カナ名義"
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 155.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "振込依頼人ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(12).Width = 101.0!
        Me.spdMaster_Sheet1.Columns.Get(13).Label = "委託者ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 87.0!
        Me.spdMaster_Sheet1.Columns.Get(14).Label = "委託者名"
        Me.spdMaster_Sheet1.Columns.Get(14).Width = 286.0!
        Me.spdMaster_Sheet1.Columns.Get(15).Label = "振替依頼ﾌｧｲﾙ名"
        Me.spdMaster_Sheet1.Columns.Get(15).Width = 155.0!
        Me.spdMaster_Sheet1.Columns.Get(16).Label = "弥生補助"
        Me.spdMaster_Sheet1.Columns.Get(16).Width = 200.0!
        Me.spdMaster_Sheet1.Columns.Get(17).Label = "奉行補助" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMaster_Sheet1.Columns.Get(17).Width = 85.0!
        Me.spdMaster_Sheet1.Columns.Get(18).Label = "奉行補助" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spdMaster_Sheet1.Columns.Get(18).Width = 85.0!
        Me.spdMaster_Sheet1.Columns.Get(19).Label = "大蔵大臣補助"
        Me.spdMaster_Sheet1.Columns.Get(19).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(20).Label = "使用区分（値）"
        Me.spdMaster_Sheet1.Columns.Get(20).Width = 69.0!
        Me.spdMaster_Sheet1.Columns.Get(21).Label = "使用区分"
        Me.spdMaster_Sheet1.Columns.Get(21).Width = 100.0!
        Me.spdMaster_Sheet1.Columns.Get(22).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(22).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(23).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(23).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(24).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(24).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(25).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(25).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FrozenColumnCount = 4
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNm.DropDown.AllowDrop = False
        Me.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(173, 196)
        Me.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranNm.TabIndex = 1
        Me.txtItiranNm.Text = "名称"
        Me.txtItiranNm.Visible = False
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
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranCd.Format = "9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranCd.Location = New System.Drawing.Point(92, 196)
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 0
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
        'txtItiranBankCd
        '
        Me.txtItiranBankCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBankCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBankCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranBankCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBankCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranBankCd.DropDown.AllowDrop = False
        Me.txtItiranBankCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBankCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranBankCd.Format = "9"
        Me.txtItiranBankCd.HighlightText = True
        Me.txtItiranBankCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBankCd.Location = New System.Drawing.Point(92, 218)
        Me.txtItiranBankCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBankCd.Name = "txtItiranBankCd"
        Me.txtItiranBankCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranBankCd.TabIndex = 2
        Me.txtItiranBankCd.Text = "1234"
        Me.txtItiranBankCd.Visible = False
        '
        'txtItiranSitenCd
        '
        Me.txtItiranSitenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranSitenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranSitenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranSitenCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranSitenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranSitenCd.DropDown.AllowDrop = False
        Me.txtItiranSitenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranSitenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranSitenCd.Format = "9"
        Me.txtItiranSitenCd.HighlightText = True
        Me.txtItiranSitenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranSitenCd.Location = New System.Drawing.Point(175, 217)
        Me.txtItiranSitenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranSitenCd.Name = "txtItiranSitenCd"
        Me.txtItiranSitenCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranSitenCd.TabIndex = 3
        Me.txtItiranSitenCd.Text = "123"
        Me.txtItiranSitenCd.Visible = False
        '
        'txtItiranKozaNo
        '
        Me.txtItiranKozaNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranKozaNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranKozaNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranKozaNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKozaNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKozaNo.DropDown.AllowDrop = False
        Me.txtItiranKozaNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKozaNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranKozaNo.Format = "9"
        Me.txtItiranKozaNo.HighlightText = True
        Me.txtItiranKozaNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranKozaNo.Location = New System.Drawing.Point(256, 217)
        Me.txtItiranKozaNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranKozaNo.Name = "txtItiranKozaNo"
        Me.txtItiranKozaNo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranKozaNo.TabIndex = 4
        Me.txtItiranKozaNo.Text = "1234567"
        Me.txtItiranKozaNo.Visible = False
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
        Me.cboItiranCombo.Location = New System.Drawing.Point(436, 217)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(120, 20)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 11
        '
        'txtItiranBankKm
        '
        Me.txtItiranBankKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBankKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBankKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBankKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranBankKm.DropDown.AllowDrop = False
        Me.txtItiranBankKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBankKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranBankKm.Format = "H"
        Me.txtItiranBankKm.HighlightText = True
        Me.txtItiranBankKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranBankKm.Location = New System.Drawing.Point(92, 238)
        Me.txtItiranBankKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBankKm.Name = "txtItiranBankKm"
        Me.txtItiranBankKm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranBankKm.TabIndex = 5
        Me.txtItiranBankKm.Text = "ｷﾞﾝｺｳｶﾅ"
        Me.txtItiranBankKm.Visible = False
        '
        'txtItiranSitenKm
        '
        Me.txtItiranSitenKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranSitenKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranSitenKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranSitenKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranSitenKm.DropDown.AllowDrop = False
        Me.txtItiranSitenKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranSitenKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranSitenKm.Format = "H"
        Me.txtItiranSitenKm.HighlightText = True
        Me.txtItiranSitenKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranSitenKm.Location = New System.Drawing.Point(175, 238)
        Me.txtItiranSitenKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranSitenKm.Name = "txtItiranSitenKm"
        Me.txtItiranSitenKm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranSitenKm.TabIndex = 6
        Me.txtItiranSitenKm.Text = "ｼﾃﾝｶﾅ"
        Me.txtItiranSitenKm.Visible = False
        '
        'txtItiranKanameigi
        '
        Me.txtItiranKanameigi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranKanameigi.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranKanameigi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKanameigi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKanameigi.DropDown.AllowDrop = False
        Me.txtItiranKanameigi.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKanameigi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranKanameigi.Format = "H"
        Me.txtItiranKanameigi.HighlightText = True
        Me.txtItiranKanameigi.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranKanameigi.Location = New System.Drawing.Point(254, 238)
        Me.txtItiranKanameigi.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranKanameigi.Name = "txtItiranKanameigi"
        Me.txtItiranKanameigi.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranKanameigi.TabIndex = 7
        Me.txtItiranKanameigi.Text = "ｶﾅﾒｲｷﾞ"
        Me.txtItiranKanameigi.Visible = False
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranYayoiHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranYayoiHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYayoiHjo.DropDown.AllowDrop = False
        Me.txtItiranYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranYayoiHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranYayoiHjo.HighlightText = True
        Me.txtItiranYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(92, 259)
        Me.txtItiranYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranYayoiHjo.TabIndex = 8
        Me.txtItiranYayoiHjo.Text = "弥生補助"
        Me.txtItiranYayoiHjo.Visible = False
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
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(405, 246)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 12
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranBugyoHjo
        '
        Me.txtItiranBugyoHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranBugyoHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoHjo.DropDown.AllowDrop = False
        Me.txtItiranBugyoHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranBugyoHjo.Format = "9"
        Me.txtItiranBugyoHjo.HighlightText = True
        Me.txtItiranBugyoHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoHjo.Location = New System.Drawing.Point(173, 259)
        Me.txtItiranBugyoHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoHjo.Name = "txtItiranBugyoHjo"
        Me.txtItiranBugyoHjo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranBugyoHjo.TabIndex = 9
        Me.txtItiranBugyoHjo.Text = "1234"
        Me.txtItiranBugyoHjo.Visible = False
        '
        'txtItiranBugyoHjo_i
        '
        Me.txtItiranBugyoHjo_i.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoHjo_i.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoHjo_i.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranBugyoHjo_i.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoHjo_i.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoHjo_i.DropDown.AllowDrop = False
        Me.txtItiranBugyoHjo_i.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoHjo_i.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranBugyoHjo_i.HighlightText = True
        Me.txtItiranBugyoHjo_i.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoHjo_i.Location = New System.Drawing.Point(256, 259)
        Me.txtItiranBugyoHjo_i.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoHjo_i.Name = "txtItiranBugyoHjo_i"
        Me.txtItiranBugyoHjo_i.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranBugyoHjo_i.TabIndex = 10
        Me.txtItiranBugyoHjo_i.Text = "1234"
        Me.txtItiranBugyoHjo_i.Visible = False
        '
        'txtSearch_BankCd
        '
        Me.txtSearch_BankCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_BankCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_BankCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_BankCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_BankCd.DropDown.AllowDrop = False
        Me.txtSearch_BankCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_BankCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_BankCd.Format = "9"
        Me.txtSearch_BankCd.HighlightText = True
        Me.txtSearch_BankCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSearch_BankCd.Location = New System.Drawing.Point(103, 28)
        Me.txtSearch_BankCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_BankCd.Name = "txtSearch_BankCd"
        Me.GcShortcut1.SetShortcuts(Me.txtSearch_BankCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtSearch_BankCd}, New String() {"ShortcutClear"}))
        Me.txtSearch_BankCd.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_BankCd.TabIndex = 0
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDaijinHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranDaijinHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinHjo.DropDown.AllowDrop = False
        Me.txtItiranDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDaijinHjo.HighlightText = True
        Me.txtItiranDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(349, 259)
        Me.txtItiranDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranDaijinHjo.TabIndex = 10
        Me.txtItiranDaijinHjo.Text = "1234"
        Me.txtItiranDaijinHjo.Visible = False
        '
        'txtItiranHikiFileNm
        '
        Me.txtItiranHikiFileNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHikiFileNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranHikiFileNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranHikiFileNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHikiFileNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHikiFileNm.DropDown.AllowDrop = False
        Me.txtItiranHikiFileNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranHikiFileNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranHikiFileNm.HighlightText = True
        Me.txtItiranHikiFileNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranHikiFileNm.Location = New System.Drawing.Point(610, 259)
        Me.txtItiranHikiFileNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranHikiFileNm.Name = "txtItiranHikiFileNm"
        Me.txtItiranHikiFileNm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranHikiFileNm.TabIndex = 21
        Me.txtItiranHikiFileNm.Text = "引落ファイル名"
        Me.txtItiranHikiFileNm.Visible = False
        '
        'txtItiranItakuNm
        '
        Me.txtItiranItakuNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranItakuNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranItakuNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtItiranItakuNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranItakuNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranItakuNm.DropDown.AllowDrop = False
        Me.txtItiranItakuNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranItakuNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranItakuNm.Format = "H"
        Me.txtItiranItakuNm.HighlightText = True
        Me.txtItiranItakuNm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranItakuNm.Location = New System.Drawing.Point(610, 238)
        Me.txtItiranItakuNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranItakuNm.Name = "txtItiranItakuNm"
        Me.txtItiranItakuNm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranItakuNm.TabIndex = 20
        Me.txtItiranItakuNm.Text = "ｲﾀｸｼｬ"
        Me.txtItiranItakuNm.Visible = False
        '
        'txtItiranItakuCd
        '
        Me.txtItiranItakuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranItakuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranItakuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranItakuCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranItakuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranItakuCd.DropDown.AllowDrop = False
        Me.txtItiranItakuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranItakuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranItakuCd.Format = "9"
        Me.txtItiranItakuCd.HighlightText = True
        Me.txtItiranItakuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranItakuCd.Location = New System.Drawing.Point(610, 217)
        Me.txtItiranItakuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranItakuCd.Name = "txtItiranItakuCd"
        Me.txtItiranItakuCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranItakuCd.TabIndex = 19
        Me.txtItiranItakuCd.Text = "1234567890"
        Me.txtItiranItakuCd.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.txtSearch_KozaKm)
        Me.Panel1.Controls.Add(Me.txtSearch_SitenKm)
        Me.Panel1.Controls.Add(Me.txtSearch_BankKm)
        Me.Panel1.Controls.Add(Me.txtSearch_KozaNo)
        Me.Panel1.Controls.Add(Me.txtSearch_SitenCd)
        Me.Panel1.Controls.Add(Me.txtSearch_BankCd)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblKozaNm)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 82)
        Me.Panel1.TabIndex = 22
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(634, 46)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(103, 26)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "表示(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtSearch_KozaKm
        '
        Me.txtSearch_KozaKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_KozaKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_KozaKm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_KozaKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_KozaKm.DropDown.AllowDrop = False
        Me.txtSearch_KozaKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_KozaKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_KozaKm.Format = "H"
        Me.txtSearch_KozaKm.HighlightText = True
        Me.txtSearch_KozaKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSearch_KozaKm.Location = New System.Drawing.Point(502, 50)
        Me.txtSearch_KozaKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_KozaKm.Name = "txtSearch_KozaKm"
        Me.txtSearch_KozaKm.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_KozaKm.TabIndex = 5
        '
        'txtSearch_SitenKm
        '
        Me.txtSearch_SitenKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_SitenKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_SitenKm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_SitenKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_SitenKm.DropDown.AllowDrop = False
        Me.txtSearch_SitenKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_SitenKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_SitenKm.Format = "H"
        Me.txtSearch_SitenKm.HighlightText = True
        Me.txtSearch_SitenKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSearch_SitenKm.Location = New System.Drawing.Point(306, 50)
        Me.txtSearch_SitenKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_SitenKm.Name = "txtSearch_SitenKm"
        Me.txtSearch_SitenKm.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_SitenKm.TabIndex = 3
        '
        'txtSearch_BankKm
        '
        Me.txtSearch_BankKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_BankKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_BankKm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_BankKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_BankKm.DropDown.AllowDrop = False
        Me.txtSearch_BankKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_BankKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_BankKm.Format = "H"
        Me.txtSearch_BankKm.HighlightText = True
        Me.txtSearch_BankKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSearch_BankKm.Location = New System.Drawing.Point(103, 50)
        Me.txtSearch_BankKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_BankKm.Name = "txtSearch_BankKm"
        Me.txtSearch_BankKm.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_BankKm.TabIndex = 1
        '
        'txtSearch_KozaNo
        '
        Me.txtSearch_KozaNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_KozaNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_KozaNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_KozaNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_KozaNo.DropDown.AllowDrop = False
        Me.txtSearch_KozaNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_KozaNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_KozaNo.Format = "9"
        Me.txtSearch_KozaNo.HighlightText = True
        Me.txtSearch_KozaNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSearch_KozaNo.Location = New System.Drawing.Point(502, 28)
        Me.txtSearch_KozaNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_KozaNo.Name = "txtSearch_KozaNo"
        Me.txtSearch_KozaNo.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_KozaNo.TabIndex = 4
        '
        'txtSearch_SitenCd
        '
        Me.txtSearch_SitenCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSearch_SitenCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSearch_SitenCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSearch_SitenCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSearch_SitenCd.DropDown.AllowDrop = False
        Me.txtSearch_SitenCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSearch_SitenCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSearch_SitenCd.Format = "9"
        Me.txtSearch_SitenCd.HighlightText = True
        Me.txtSearch_SitenCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSearch_SitenCd.Location = New System.Drawing.Point(306, 28)
        Me.txtSearch_SitenCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSearch_SitenCd.Name = "txtSearch_SitenCd"
        Me.txtSearch_SitenCd.Size = New System.Drawing.Size(64, 19)
        Me.txtSearch_SitenCd.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(571, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "含む"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(375, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "含む"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(172, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "含む"
        '
        'lblKozaNm
        '
        Me.lblKozaNm.AutoSize = True
        Me.lblKozaNm.Location = New System.Drawing.Point(13, 13)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(63, 13)
        Me.lblKozaNm.TabIndex = 54
        Me.lblKozaNm.Text = "検索条件"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(422, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 19)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = "口座カナ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(226, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 19)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "支店カナ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(23, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "銀行カナ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(422, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 19)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "口座番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(226, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 19)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "支店ｺｰﾄﾞ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(23, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "銀行ｺｰﾄﾞ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtItiranFbIraiCd
        '
        Me.txtItiranFbIraiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranFbIraiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranFbIraiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranFbIraiCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranFbIraiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranFbIraiCd.DropDown.AllowDrop = False
        Me.txtItiranFbIraiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranFbIraiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranFbIraiCd.Format = "9"
        Me.txtItiranFbIraiCd.HighlightText = True
        Me.txtItiranFbIraiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranFbIraiCd.Location = New System.Drawing.Point(367, 207)
        Me.txtItiranFbIraiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranFbIraiCd.Name = "txtItiranFbIraiCd"
        Me.txtItiranFbIraiCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranFbIraiCd.TabIndex = 23
        Me.txtItiranFbIraiCd.Text = "1234567890"
        Me.txtItiranFbIraiCd.Visible = False
        '
        'FRM_M24_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_M24_001"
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
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtItiranBankCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranSitenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKozaNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBankKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranSitenKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKanameigi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoHjo_i, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_BankCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHikiFileNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranItakuNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranItakuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtSearch_KozaKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_SitenKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_BankKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_KozaNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch_SitenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranFbIraiCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
