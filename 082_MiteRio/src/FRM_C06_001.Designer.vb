<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C06_001
    Inherits MiteRio.FRM_COM01_001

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
        Me.components = New System.ComponentModel.Container
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C06_001))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.txtItiranNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.pnlSetumei = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.cmnuShortList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.txtItiranRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtItiranRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnF10.Text = ""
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
        Me.lblFrmTitle.Text = "伝区登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.cboItiranCombo)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.txtItiranRm)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 463)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(0, 146)
        Me.spdMaster.Name = "spdMaster"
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
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 253)
        Me.spdMaster.TabIndex = 6
        Me.spdMaster.SetViewportLeftColumn(0, 0, 6)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 536
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = "A:預け預り"
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫ"
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = "0:通常商品行"
        Me.spdMaster_Sheet1.Cells.Get(0, 10).Value = "0:単価更新しない"
        Me.spdMaster_Sheet1.Cells.Get(0, 14).Value = "0:無関係"
        Me.spdMaster_Sheet1.Cells.Get(0, 16).Value = "-1:ー変換"
        Me.spdMaster_Sheet1.Cells.Get(0, 34).Value = "0:自動仕訳なし"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.General
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 39).CellType = DateTimeCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 39).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.General
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 40).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 40).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 41).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "DEN_BNR_CD"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "伝票分類ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "ZEIDEN_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "税伝区区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "TANKA_UPD_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "単価更新区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "GYOMU_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "業務区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "GENKAKE_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "現掛区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "SUR_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "数量入力区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "TANKA_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "単価入力区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "KNG_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "金額入力区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "BNR_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "分類(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "URIK_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "売掛金(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "KAIK_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 26).Value = "買掛金(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 27).Value = "MUKE_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 28).Value = "前受金(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 29).Value = "MHAR_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 30).Value = "前払金(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 31).Value = "ZAIK_FUGO"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 32).Value = "在庫(符号)"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 33).Value = "SIWAKE_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 34).Value = "仕訳区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 35).Value = "UTIWAKE_FL"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 36).Value = "自動仕訳内訳転送"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 37).Value = "SIYO_KBN"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 38).Value = "使用区分"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 39).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 40).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 41).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 42).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 28.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "DEN_BNR_CD"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 28.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "伝票分類ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 101.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 150.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "ZEIDEN_FL"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 32.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "税伝区区分"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 117.0!
        Me.spdMaster_Sheet1.Columns.Get(9).Label = "TANKA_UPD_FL"
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 28.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "単価更新区分"
        Me.spdMaster_Sheet1.Columns.Get(10).Width = 249.0!
        Me.spdMaster_Sheet1.Columns.Get(11).Label = "GYOMU_FL"
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 33.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "業務区分"
        Me.spdMaster_Sheet1.Columns.Get(12).Width = 81.0!
        Me.spdMaster_Sheet1.Columns.Get(13).Label = "GENKAKE_FL"
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 32.0!
        Me.spdMaster_Sheet1.Columns.Get(14).Label = "現掛区分"
        Me.spdMaster_Sheet1.Columns.Get(14).Width = 92.0!
        Me.spdMaster_Sheet1.Columns.Get(15).Label = "SUR_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(15).Width = 24.0!
        Me.spdMaster_Sheet1.Columns.Get(16).Label = "数量入力区分"
        Me.spdMaster_Sheet1.Columns.Get(16).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(17).Label = "TANKA_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(17).Width = 11.0!
        Me.spdMaster_Sheet1.Columns.Get(18).Label = "単価入力区分"
        Me.spdMaster_Sheet1.Columns.Get(18).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(19).Label = "KNG_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(19).Width = 11.0!
        Me.spdMaster_Sheet1.Columns.Get(20).Label = "金額入力区分"
        Me.spdMaster_Sheet1.Columns.Get(20).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(21).Label = "BNR_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(21).Width = 11.0!
        Me.spdMaster_Sheet1.Columns.Get(22).Label = "分類(符号)"
        Me.spdMaster_Sheet1.Columns.Get(22).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(23).Label = "URIK_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(23).Width = 12.0!
        Me.spdMaster_Sheet1.Columns.Get(24).Label = "売掛金(符号)"
        Me.spdMaster_Sheet1.Columns.Get(24).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(25).Label = "KAIK_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(25).Width = 17.0!
        Me.spdMaster_Sheet1.Columns.Get(26).Label = "買掛金(符号)"
        Me.spdMaster_Sheet1.Columns.Get(26).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(27).Label = "MUKE_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(27).Width = 14.0!
        Me.spdMaster_Sheet1.Columns.Get(28).Label = "前受金(符号)"
        Me.spdMaster_Sheet1.Columns.Get(28).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(29).Label = "MHAR_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(29).Width = 14.0!
        Me.spdMaster_Sheet1.Columns.Get(30).Label = "前払金(符号)"
        Me.spdMaster_Sheet1.Columns.Get(30).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(31).Label = "ZAIK_FUGO"
        Me.spdMaster_Sheet1.Columns.Get(31).Width = 14.0!
        Me.spdMaster_Sheet1.Columns.Get(32).Label = "在庫(符号)"
        Me.spdMaster_Sheet1.Columns.Get(32).Width = 96.0!
        Me.spdMaster_Sheet1.Columns.Get(33).Label = "SIWAKE_FL"
        Me.spdMaster_Sheet1.Columns.Get(33).Width = 12.0!
        Me.spdMaster_Sheet1.Columns.Get(34).Label = "仕訳区分"
        Me.spdMaster_Sheet1.Columns.Get(34).Width = 121.0!
        Me.spdMaster_Sheet1.Columns.Get(35).Label = "UTIWAKE_FL"
        Me.spdMaster_Sheet1.Columns.Get(35).Width = 20.0!
        Me.spdMaster_Sheet1.Columns.Get(36).Label = "自動仕訳内訳転送"
        Me.spdMaster_Sheet1.Columns.Get(36).Width = 71.0!
        Me.spdMaster_Sheet1.Columns.Get(37).Label = "SIYO_KBN"
        Me.spdMaster_Sheet1.Columns.Get(37).Width = 13.0!
        Me.spdMaster_Sheet1.Columns.Get(38).Label = "使用区分"
        Me.spdMaster_Sheet1.Columns.Get(38).Width = 81.0!
        Me.spdMaster_Sheet1.Columns.Get(39).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(39).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(40).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(40).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(41).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(41).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(42).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(42).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FrozenColumnCount = 6
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(212, 118)
        Me.txtItiranNm.MaxLength = 20
        Me.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranNm.TabIndex = 3
        Me.txtItiranNm.Text = "名称"
        Me.txtItiranNm.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(448, 118)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 13)
        Me.txtItiranCd.TabIndex = 2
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
        'cmnuShortList
        '
        Me.cmnuShortList.BackColor = System.Drawing.Color.Gold
        Me.cmnuShortList.Name = "cmnuShortList"
        Me.cmnuShortList.Size = New System.Drawing.Size(61, 4)
        '
        'txtItiranRm
        '
        Me.txtItiranRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranRm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtItiranRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranRm.HighlightText = True
        Me.txtItiranRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranRm.Location = New System.Drawing.Point(571, 118)
        Me.txtItiranRm.MaxLength = 4
        Me.txtItiranRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranRm.Name = "txtItiranRm"
        Me.txtItiranRm.Size = New System.Drawing.Size(75, 13)
        Me.txtItiranRm.TabIndex = 4
        Me.txtItiranRm.Text = "略名"
        Me.txtItiranRm.Visible = False
        '
        'Ani_ProgressRev1
        '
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
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(31, 116)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(120, 20)
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 1
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(319, 118)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(91, 18)
        Me.txtDummy.TabIndex = 5
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'FRM_C06_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_C06_001"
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
        CType(Me.spdMaster_Sheet1.FilterBarHeaderStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.FilterBar.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.SheetCornerStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.RowHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        CType(Me.spdMaster_Sheet1.DefaultStyle, GrapeCity.Spreadsheet.Win.BaseStyleInfo).Locked = False
        Me.spdMaster_Sheet1.Protect = True
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtItiranRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents cmnuShortList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtItiranRm As MiteRio.Ctl_GcColorText
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents cboItiranCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

End Class
