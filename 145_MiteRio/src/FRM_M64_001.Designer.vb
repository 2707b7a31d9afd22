<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M64_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim cultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M64_001))
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.chkSirskNomi = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSirskRmTo = New System.Windows.Forms.Label()
        Me.lblSirskRmFom = New System.Windows.Forms.Label()
        Me.txtSihskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSihskCdFrom = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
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
        Me.btnF7.Text = "ｲﾝﾎﾟｰﾄ"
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
        Me.lblFrmTitle.Text = "支払先残高登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 113)
        Me.pnl1.Size = New System.Drawing.Size(896, 258)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtDummy)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(26, 85)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(275, 3)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 9
        Me.txtDummy.Text = "ダミ－"
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(173, 2)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.AllowSpin = False
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 3
        Me.txtItiranDate.Value = New Date(2010, 6, 30, 15, 44, 31, 0)
        Me.txtItiranDate.Visible = False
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
        Me.txtItiranNum.Location = New System.Drawing.Point(89, 5)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Visible = False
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
        NamedStyle2.CellType = CheckBoxCellType2
        NamedStyle2.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle2.Locked = False
        NamedStyle2.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle2.Renderer = CheckBoxCellType2
        NamedStyle1.CellType = TextCellType1
        NamedStyle1.Locked = True
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = TextCellType1
        NamedStyle1.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle2, NamedStyle1})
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
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 503
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 1).ParseFormatString = "E"
        Me.spdMaster_Sheet1.Cells.Get(0, 1).StyleName = "styText"
        Me.spdMaster_Sheet1.Cells.Get(0, 1).Value = 12345678901234L
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "XXXX/XX/XX"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = 123456789
        Me.spdMaster_Sheet1.Cells.Get(0, 5).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = 123456789
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "XXXX/XX/XX"
        Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone(), System.IFormatProvider)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 7).Value = 123456789
        Me.spdMaster_Sheet1.Cells.Get(0, 8).Value = "XXXX/XX/XX"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "仕入先略名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "買掛残高日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "買掛残高"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "未払残高"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "前払残高日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "前払残高"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "支払残高日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "支払残高"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "締切形式"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "締日１"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "締日２"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "締日３"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 110.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "仕入先略名"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 154.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "買掛残高日"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 98.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "買掛残高"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 106.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "未払残高"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 106.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "前払残高日"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 98.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "前払残高"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 106.0!
        Me.spdMaster_Sheet1.Columns.Get(8).Label = "支払残高日"
        Me.spdMaster_Sheet1.Columns.Get(8).Width = 98.0!
        Me.spdMaster_Sheet1.Columns.Get(9).Label = "支払残高"
        Me.spdMaster_Sheet1.Columns.Get(9).Width = 106.0!
        Me.spdMaster_Sheet1.Columns.Get(10).Label = "締切形式"
        Me.spdMaster_Sheet1.Columns.Get(10).Width = 72.0!
        Me.spdMaster_Sheet1.Columns.Get(11).Label = "締日１"
        Me.spdMaster_Sheet1.Columns.Get(11).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(12).Label = "締日２"
        Me.spdMaster_Sheet1.Columns.Get(12).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(13).Label = "締日３"
        Me.spdMaster_Sheet1.Columns.Get(13).Width = 53.0!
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
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ImeComp
        '
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.chkSirskNomi)
        Me.pnlItiranHead.Controls.Add(Me.Label2)
        Me.pnlItiranHead.Controls.Add(Me.lblSirskRmTo)
        Me.pnlItiranHead.Controls.Add(Me.lblSirskRmFom)
        Me.pnlItiranHead.Controls.Add(Me.txtSihskCdTo)
        Me.pnlItiranHead.Controls.Add(Me.txtSihskCdFrom)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.btnHyoji)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 66)
        Me.pnlItiranHead.TabIndex = 0
        '
        'chkSirskNomi
        '
        Me.chkSirskNomi.AutoSize = True
        Me.chkSirskNomi.Location = New System.Drawing.Point(30, 40)
        Me.chkSirskNomi.Name = "chkSirskNomi"
        Me.chkSirskNomi.Size = New System.Drawing.Size(292, 17)
        Me.chkSirskNomi.TabIndex = 2
        Me.chkSirskNomi.Text = "現在支払先ではない仕入先の残高のみ表示"
        Me.chkSirskNomi.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(408, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "～"
        '
        'lblSirskRmTo
        '
        Me.lblSirskRmTo.AutoSize = True
        Me.lblSirskRmTo.Location = New System.Drawing.Point(570, 13)
        Me.lblSirskRmTo.Name = "lblSirskRmTo"
        Me.lblSirskRmTo.Size = New System.Drawing.Size(175, 13)
        Me.lblSirskRmTo.TabIndex = 76
        Me.lblSirskRmTo.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'lblSirskRmFom
        '
        Me.lblSirskRmFom.AutoSize = True
        Me.lblSirskRmFom.Location = New System.Drawing.Point(227, 13)
        Me.lblSirskRmFom.Name = "lblSirskRmFom"
        Me.lblSirskRmFom.Size = New System.Drawing.Size(175, 13)
        Me.lblSirskRmFom.TabIndex = 76
        Me.lblSirskRmFom.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'txtSihskCdTo
        '
        Me.txtSihskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSihskCdTo.Format = "Aa9#"
        Me.txtSihskCdTo.HighlightText = True
        Me.txtSihskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdTo.Location = New System.Drawing.Point(435, 10)
        Me.txtSihskCdTo.MaxLength = 14
        Me.txtSihskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdTo.Name = "txtSihskCdTo"
        Me.txtSihskCdTo.orgInvalidCdClear = False
        Me.txtSihskCdTo.orgLabelNm1 = Nothing
        Me.txtSihskCdTo.orgLabelNm2 = Nothing
        Me.txtSihskCdTo.orgLabelRm = Me.lblSirskRmTo
        Me.txtSihskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSihskCdTo.orgNeedValidCheck = True
        Me.txtSihskCdTo.orgNeedZaikoYou = False
        Me.txtSihskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.GcShortcut1.SetShortcuts(Me.txtSihskCdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.GcShortcut1, Me.GcShortcut1}, New String() {"NextControl", "PreviousControl"}))
        Me.txtSihskCdTo.Size = New System.Drawing.Size(129, 19)
        Me.txtSihskCdTo.TabIndex = 1
        '
        'txtSihskCdFrom
        '
        Me.txtSihskCdFrom.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCdFrom.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCdFrom.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdFrom.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCdFrom.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSihskCdFrom.Format = "Aa9#"
        Me.txtSihskCdFrom.HighlightText = True
        Me.txtSihskCdFrom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdFrom.Location = New System.Drawing.Point(91, 10)
        Me.txtSihskCdFrom.MaxLength = 14
        Me.txtSihskCdFrom.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSihskCdFrom.Name = "txtSihskCdFrom"
        Me.txtSihskCdFrom.orgInvalidCdClear = False
        Me.txtSihskCdFrom.orgLabelNm1 = Nothing
        Me.txtSihskCdFrom.orgLabelNm2 = Nothing
        Me.txtSihskCdFrom.orgLabelRm = Me.lblSirskRmFom
        Me.txtSihskCdFrom.orgNeedKeyDownSansyo = True
        Me.txtSihskCdFrom.orgNeedValidCheck = True
        Me.txtSihskCdFrom.orgNeedZaikoYou = False
        Me.txtSihskCdFrom.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdFrom.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.GcShortcut1.SetShortcuts(Me.txtSihskCdFrom, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter, CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.GcShortcut1, Me.GcShortcut1}, New String() {"NextControl", "PreviousControl"}))
        Me.txtSihskCdFrom.Size = New System.Drawing.Size(129, 19)
        Me.txtSihskCdFrom.TabIndex = 0
        Me.txtSihskCdFrom.Text = "12345678901234"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(21, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "支払先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(645, 29)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 3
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
        'GcShortcut1
        '
        '
        'FRM_M64_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_M64_001"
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
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents txtSihskCdFrom As Ctl_GcCdBox
    Friend WithEvents lblSirskRmFom As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSirskRmTo As Label
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkSirskNomi As Ctl_ColorCheck
End Class
