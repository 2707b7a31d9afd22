Partial Class BudgetRegistrationForm
    Inherits FRM_COM01_001

    '''<summary>
    '''Windows フォーム デザイナーのサポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlUriAra = New System.Windows.Forms.Panel()
        Me.radAra = New MiteRio.Ctl_ColorRadio()
        Me.radUri = New MiteRio.Ctl_ColorRadio()
        Me.btnZenCopy = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.chkSiyoOn = New MiteRio.Ctl_ColorCheck()
        Me.chkJogaiAllZero = New MiteRio.Ctl_ColorCheck()
        Me.pnlTaisyo = New System.Windows.Forms.Panel()
        Me.radYosanTanto = New MiteRio.Ctl_ColorRadio()
        Me.radYosanHin = New MiteRio.Ctl_ColorRadio()
        Me.radYosanToksk = New MiteRio.Ctl_ColorRadio()
        Me.cboJigyo_Yosan = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboJigyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSetlYmd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTaisyoRmTo = New System.Windows.Forms.Label()
        Me.lblTaisyoRmFr = New System.Windows.Forms.Label()
        Me.txtTaisyoCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTaisyoCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTitle_Jigyo_Yosan = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTaisyoNm = New System.Windows.Forms.Label()
        Me.btnKakutei = New System.Windows.Forms.Button()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlBack = New System.Windows.Forms.Panel()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        Me.pnlUriAra.SuspendLayout()
        Me.pnlTaisyo.SuspendLayout()
        CType(Me.cboJigyo_Yosan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSetlYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaisyoCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaisyoCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBack.SuspendLayout()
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
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = "12分割"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "予算登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(4, 57)
        Me.pnl1.Size = New System.Drawing.Size(788, 258)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtDummy)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(70, 142)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(115, 47)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetMarginValue
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, Integer.MinValue})
        Me.txtItiranNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Value = New Decimal(New Integer() {123, 0, 0, 0})
        Me.txtItiranNum.Visible = False
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(292, 37)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 9
        Me.txtDummy.Text = "ダミ－"
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(12, 68)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle3.CellType = CheckBoxCellType1
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.Locked = False
        NamedStyle3.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle3.Renderer = CheckBoxCellType1
        NamedStyle1.CellType = TextCellType1
        NamedStyle1.Locked = True
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = TextCellType1
        NamedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle3, NamedStyle1})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 356)
        Me.spdMaster.TabIndex = 8
        Me.spdMaster.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.SetViewportLeftColumn(0, 0, 3)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 20
        Me.spdMaster_Sheet1.RowCount = 2
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatString = "E"
        Me.spdMaster_Sheet1.Cells.Get(0, 1).StyleName = C_STYLENAME_TEXT
        Me.spdMaster_Sheet1.Cells.Get(0, 1).Value = 12345678901234
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatString = "E"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 6).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 7).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 8).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 9).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 9).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 10).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 10).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 11).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 11).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 11).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 12).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 12).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 12).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 13).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 13).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 13).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 14).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 14).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 14).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 14).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 15).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 15).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 15).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 15).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 16).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 16).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 16).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 16).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 17).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 17).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 17).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 17).Value = 999999999
        Me.spdMaster_Sheet1.Cells.Get(0, 18).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 18).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 18).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 18).Value = 999999999
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "請求先"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "売上粗利フラグ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "年間予算"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "１月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "２月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "３月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "４月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "５月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "６月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "７月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "８月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "９月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "10月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "11月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "12月目"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "CNTER"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 110.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "商品略名"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 154.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "規格・型番"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 154.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "請求先"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 154.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "年間予算"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "１月目"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "２月目"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(9).Label = "３月目"
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "４月目"
        Me.spdMaster_Sheet1.Columns.Get(10).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(11).Label = "５月目"
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "６月目"
        Me.spdMaster_Sheet1.Columns.Get(12).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(13).Label = "７月目"
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(14).Label = "８月目"
        Me.spdMaster_Sheet1.Columns.Get(14).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(15).Label = "９月目"
        Me.spdMaster_Sheet1.Columns.Get(15).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(16).Label = "10月目"
        Me.spdMaster_Sheet1.Columns.Get(16).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(17).Label = "11月目"
        Me.spdMaster_Sheet1.Columns.Get(17).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(18).Label = "12月目"
        Me.spdMaster_Sheet1.Columns.Get(18).Width = 95.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FrozenColumnCount = 3
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.Label6)
        Me.pnlItiranHead.Controls.Add(Me.pnlUriAra)
        Me.pnlItiranHead.Controls.Add(Me.btnZenCopy)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.lblCurrentName)
        Me.pnlItiranHead.Controls.Add(Me.chkSiyoOn)
        Me.pnlItiranHead.Controls.Add(Me.chkJogaiAllZero)
        Me.pnlItiranHead.Controls.Add(Me.pnlTaisyo)
        Me.pnlItiranHead.Controls.Add(Me.cboJigyo_Yosan)
        Me.pnlItiranHead.Controls.Add(Me.cboJigyo)
        Me.pnlItiranHead.Controls.Add(Me.cboSetlYmd)
        Me.pnlItiranHead.Controls.Add(Me.Label2)
        Me.pnlItiranHead.Controls.Add(Me.lblTaisyoRmTo)
        Me.pnlItiranHead.Controls.Add(Me.lblTaisyoRmFr)
        Me.pnlItiranHead.Controls.Add(Me.txtTaisyoCdTo)
        Me.pnlItiranHead.Controls.Add(Me.txtTaisyoCdFr)
        Me.pnlItiranHead.Controls.Add(Me.Label1)
        Me.pnlItiranHead.Controls.Add(Me.lblTitle_Jigyo_Yosan)
        Me.pnlItiranHead.Controls.Add(Me.Label7)
        Me.pnlItiranHead.Controls.Add(Me.Label4)
        Me.pnlItiranHead.Controls.Add(Me.Label5)
        Me.pnlItiranHead.Controls.Add(Me.lblTaisyoNm)
        Me.pnlItiranHead.Controls.Add(Me.btnKakutei)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(786, 136)
        Me.pnlItiranHead.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(508, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 19)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "売上/粗利"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlUriAra
        '
        Me.pnlUriAra.Controls.Add(Me.radAra)
        Me.pnlUriAra.Controls.Add(Me.radUri)
        Me.pnlUriAra.Location = New System.Drawing.Point(612, 7)
        Me.pnlUriAra.Name = "pnlUriAra"
        Me.pnlUriAra.Size = New System.Drawing.Size(147, 19)
        Me.pnlUriAra.TabIndex = 10
        '
        'radAra
        '
        Me.radAra.AutoSize = True
        Me.radAra.Location = New System.Drawing.Point(71, 1)
        Me.radAra.Name = "radAra"
        Me.radAra.Size = New System.Drawing.Size(53, 17)
        Me.radAra.TabIndex = 1
        Me.radAra.TabStop = True
        Me.radAra.Text = "粗利"
        Me.radAra.UseVisualStyleBackColor = True
        '
        'radUri
        '
        Me.radUri.AutoSize = True
        Me.radUri.Location = New System.Drawing.Point(12, 1)
        Me.radUri.Name = "radUri"
        Me.radUri.Size = New System.Drawing.Size(53, 17)
        Me.radUri.TabIndex = 0
        Me.radUri.TabStop = True
        Me.radUri.Text = "売上"
        Me.radUri.UseVisualStyleBackColor = True
        '
        'btnZenCopy
        '
        Me.btnZenCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnZenCopy.ForeColor = System.Drawing.Color.White
        Me.btnZenCopy.Location = New System.Drawing.Point(672, 87)
        Me.btnZenCopy.Name = "btnZenCopy"
        Me.btnZenCopy.Size = New System.Drawing.Size(107, 28)
        Me.btnZenCopy.TabIndex = 8
        Me.btnZenCopy.Text = "前年ｺﾋﾟｰ(&C)"
        Me.btnZenCopy.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(702, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "単位：千円"
        '
        'lblCurrentName
        '
        Me.lblCurrentName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentName.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblCurrentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentName.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentName.Location = New System.Drawing.Point(0, 117)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(786, 19)
        Me.lblCurrentName.TabIndex = 80
        Me.lblCurrentName.Text = "XXXXQXXXXQXXX 略名"
        '
        'chkSiyoOn
        '
        Me.chkSiyoOn.AutoSize = True
        Me.chkSiyoOn.Location = New System.Drawing.Point(241, 75)
        Me.chkSiyoOn.Name = "chkSiyoOn"
        Me.chkSiyoOn.Size = New System.Drawing.Size(166, 17)
        Me.chkSiyoOn.TabIndex = 5
        Me.chkSiyoOn.Text = "使用しない得意先除外"
        Me.chkSiyoOn.UseVisualStyleBackColor = True
        '
        'chkJogaiAllZero
        '
        Me.chkJogaiAllZero.AutoSize = True
        Me.chkJogaiAllZero.Location = New System.Drawing.Point(127, 75)
        Me.chkJogaiAllZero.Name = "chkJogaiAllZero"
        Me.chkJogaiAllZero.Size = New System.Drawing.Size(103, 17)
        Me.chkJogaiAllZero.TabIndex = 4
        Me.chkJogaiAllZero.Text = "全て0円除外"
        Me.chkJogaiAllZero.UseVisualStyleBackColor = True
        '
        'pnlTaisyo
        '
        Me.pnlTaisyo.Controls.Add(Me.radYosanTanto)
        Me.pnlTaisyo.Controls.Add(Me.radYosanHin)
        Me.pnlTaisyo.Controls.Add(Me.radYosanToksk)
        Me.pnlTaisyo.Location = New System.Drawing.Point(127, 7)
        Me.pnlTaisyo.Name = "pnlTaisyo"
        Me.pnlTaisyo.Size = New System.Drawing.Size(375, 19)
        Me.pnlTaisyo.TabIndex = 9
        '
        'radYosanTanto
        '
        Me.radYosanTanto.AutoSize = True
        Me.radYosanTanto.Location = New System.Drawing.Point(125, 1)
        Me.radYosanTanto.Name = "radYosanTanto"
        Me.radYosanTanto.Size = New System.Drawing.Size(95, 17)
        Me.radYosanTanto.TabIndex = 1
        Me.radYosanTanto.TabStop = True
        Me.radYosanTanto.Text = "担当者予算"
        Me.radYosanTanto.UseVisualStyleBackColor = True
        '
        'radYosanHin
        '
        Me.radYosanHin.AutoSize = True
        Me.radYosanHin.Location = New System.Drawing.Point(243, 1)
        Me.radYosanHin.Name = "radYosanHin"
        Me.radYosanHin.Size = New System.Drawing.Size(81, 17)
        Me.radYosanHin.TabIndex = 2
        Me.radYosanHin.TabStop = True
        Me.radYosanHin.Text = "商品予算"
        Me.radYosanHin.UseVisualStyleBackColor = True
        '
        'radYosanToksk
        '
        Me.radYosanToksk.AutoSize = True
        Me.radYosanToksk.Location = New System.Drawing.Point(12, 1)
        Me.radYosanToksk.Name = "radYosanToksk"
        Me.radYosanToksk.Size = New System.Drawing.Size(95, 17)
        Me.radYosanToksk.TabIndex = 0
        Me.radYosanToksk.TabStop = True
        Me.radYosanToksk.Text = "得意先予算"
        Me.radYosanToksk.UseVisualStyleBackColor = True
        '
        'cboJigyo_Yosan
        '
        Me.cboJigyo_Yosan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.cboJigyo_Yosan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyo_Yosan.DropDown.AllowResize = False
        Me.cboJigyo_Yosan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyo_Yosan.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyo_Yosan.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyo_Yosan.ListHeaderPane.Visible = False
        Me.cboJigyo_Yosan.Location = New System.Drawing.Point(173, 95)
        Me.cboJigyo_Yosan.Name = "cboJigyo_Yosan"
        Me.cboJigyo_Yosan.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyo_Yosan.Size = New System.Drawing.Size(129, 19)
        Me.cboJigyo_Yosan.TabIndex = 6
        '
        'cboJigyo
        '
        Me.cboJigyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.cboJigyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyo.DropDown.AllowResize = False
        Me.cboJigyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyo.ListHeaderPane.Visible = False
        Me.cboJigyo.Location = New System.Drawing.Point(362, 29)
        Me.cboJigyo.Name = "cboJigyo"
        Me.cboJigyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyo.Size = New System.Drawing.Size(129, 19)
        Me.cboJigyo.TabIndex = 1
        '
        'cboSetlYmd
        '
        Me.cboSetlYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.cboSetlYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSetlYmd.DropDown.AllowResize = False
        Me.cboSetlYmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSetlYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSetlYmd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSetlYmd.ListHeaderPane.Visible = False
        Me.cboSetlYmd.Location = New System.Drawing.Point(126, 29)
        Me.cboSetlYmd.Name = "cboSetlYmd"
        Me.cboSetlYmd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSetlYmd.Size = New System.Drawing.Size(129, 19)
        Me.cboSetlYmd.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(442, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "～"
        '
        'lblTaisyoRmTo
        '
        Me.lblTaisyoRmTo.AutoSize = True
        Me.lblTaisyoRmTo.Location = New System.Drawing.Point(604, 54)
        Me.lblTaisyoRmTo.Name = "lblTaisyoRmTo"
        Me.lblTaisyoRmTo.Size = New System.Drawing.Size(175, 13)
        Me.lblTaisyoRmTo.TabIndex = 76
        Me.lblTaisyoRmTo.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'lblTaisyoRmFr
        '
        Me.lblTaisyoRmFr.AutoSize = True
        Me.lblTaisyoRmFr.Location = New System.Drawing.Point(261, 54)
        Me.lblTaisyoRmFr.Name = "lblTaisyoRmFr"
        Me.lblTaisyoRmFr.Size = New System.Drawing.Size(175, 13)
        Me.lblTaisyoRmFr.TabIndex = 76
        Me.lblTaisyoRmFr.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'txtTaisyoCdTo
        '
        Me.txtTaisyoCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.txtTaisyoCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTaisyoCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTaisyoCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTaisyoCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTaisyoCdTo.Format = "Aa9#"
        Me.txtTaisyoCdTo.HighlightText = True
        Me.txtTaisyoCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTaisyoCdTo.Location = New System.Drawing.Point(469, 51)
        Me.txtTaisyoCdTo.MaxLength = 14
        Me.txtTaisyoCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTaisyoCdTo.Name = "txtTaisyoCdTo"
        Me.txtTaisyoCdTo.orgInvalidCdClear = False
        Me.txtTaisyoCdTo.orgLabelNm1 = Nothing
        Me.txtTaisyoCdTo.orgLabelNm2 = Nothing
        Me.txtTaisyoCdTo.orgLabelRm = Me.lblTaisyoRmTo
        Me.txtTaisyoCdTo.orgNeedKeyDownSansyo = True
        Me.txtTaisyoCdTo.orgNeedValidCheck = True
        Me.txtTaisyoCdTo.orgNeedZaikoYou = True
        Me.txtTaisyoCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTaisyoCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtTaisyoCdTo.Size = New System.Drawing.Size(129, 19)
        Me.txtTaisyoCdTo.TabIndex = 3
        '
        'txtTaisyoCdFr
        '
        Me.txtTaisyoCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Filter
        Me.txtTaisyoCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTaisyoCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTaisyoCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTaisyoCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTaisyoCdFr.Format = "Aa9#"
        Me.txtTaisyoCdFr.HighlightText = True
        Me.txtTaisyoCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTaisyoCdFr.Location = New System.Drawing.Point(125, 51)
        Me.txtTaisyoCdFr.MaxLength = 14
        Me.txtTaisyoCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTaisyoCdFr.Name = "txtTaisyoCdFr"
        Me.txtTaisyoCdFr.orgInvalidCdClear = False
        Me.txtTaisyoCdFr.orgLabelNm1 = Nothing
        Me.txtTaisyoCdFr.orgLabelNm2 = Nothing
        Me.txtTaisyoCdFr.orgLabelRm = Me.lblTaisyoRmFr
        Me.txtTaisyoCdFr.orgNeedKeyDownSansyo = True
        Me.txtTaisyoCdFr.orgNeedValidCheck = True
        Me.txtTaisyoCdFr.orgNeedZaikoYou = True
        Me.txtTaisyoCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTaisyoCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtTaisyoCdFr.Size = New System.Drawing.Size(129, 19)
        Me.txtTaisyoCdFr.TabIndex = 2
        Me.txtTaisyoCdFr.Text = "12345678901234"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 19)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "対象"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle_Jigyo_Yosan
        '
        Me.lblTitle_Jigyo_Yosan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle_Jigyo_Yosan.Location = New System.Drawing.Point(21, 95)
        Me.lblTitle_Jigyo_Yosan.Name = "lblTitle_Jigyo_Yosan"
        Me.lblTitle_Jigyo_Yosan.Size = New System.Drawing.Size(151, 19)
        Me.lblTitle_Jigyo_Yosan.TabIndex = 74
        Me.lblTitle_Jigyo_Yosan.Text = "予算登録する事業所"
        Me.lblTitle_Jigyo_Yosan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(261, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 19)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "ﾏｽﾀの事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 19)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "決算年月日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(21, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 19)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "除外項目"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaisyoNm
        '
        Me.lblTaisyoNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaisyoNm.Location = New System.Drawing.Point(21, 51)
        Me.lblTaisyoNm.Name = "lblTaisyoNm"
        Me.lblTaisyoNm.Size = New System.Drawing.Size(104, 19)
        Me.lblTaisyoNm.TabIndex = 74
        Me.lblTaisyoNm.Text = "商品"
        Me.lblTaisyoNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKakutei
        '
        Me.btnKakutei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKakutei.ForeColor = System.Drawing.Color.White
        Me.btnKakutei.Location = New System.Drawing.Point(503, 87)
        Me.btnKakutei.Name = "btnKakutei"
        Me.btnKakutei.Size = New System.Drawing.Size(163, 28)
        Me.btnKakutei.TabIndex = 7
        Me.btnKakutei.Text = "予算入力へ進む(F1)"
        Me.btnKakutei.UseVisualStyleBackColor = False
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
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
        'pnlBack
        '
        Me.pnlBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlBack.Controls.Add(Me.lblSetumei)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBack.Location = New System.Drawing.Point(0, 496)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(792, 28)
        Me.pnlBack.TabIndex = 49
        '
        'BudgetRegistrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlBack)
        Me.Name = "FRM_M91_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlBack, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.Protect = True
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.pnlItiranHead.PerformLayout()
        Me.pnlUriAra.ResumeLayout(False)
        Me.pnlUriAra.PerformLayout()
        Me.pnlTaisyo.ResumeLayout(False)
        Me.pnlTaisyo.PerformLayout()
        CType(Me.cboJigyo_Yosan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSetlYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaisyoCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaisyoCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        Me.pnlBack.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
