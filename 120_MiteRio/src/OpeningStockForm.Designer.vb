<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpeningStockForm
    Inherits FRM_COM01_001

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
        Dim NamedStyle3 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle4 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.chkOnlyDataAri = New MiteRio.Ctl_ColorCheck()
        Me.lblZaikoKaisiYmd = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.ItemRemarkLabel = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ShowButton = New System.Windows.Forms.Button()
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
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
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
        Me.pnlTitle.Size = New System.Drawing.Size(905, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblFrmTitle.Size = New System.Drawing.Size(465, 34)
        Me.lblFrmTitle.Text = "開始在庫登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 73)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.pnl1.Size = New System.Drawing.Size(1024, 384)
        Me.pnl1.TabIndex = 0
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtDummy)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(31, 153)
        Me.pnlItiran.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(991, 230)
        Me.pnlItiran.TabIndex = 1
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDummy.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDummy.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(314, 4)
        Me.txtDummy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDummy.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(137, 25)
        Me.txtDummy.TabIndex = 9
        Me.txtDummy.Text = "ダミ－"
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(198, 2)
        Me.txtItiranDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SetNow", "SwitchDropDown"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(80, 26)
        Me.txtItiranDate.Spin.AllowSpin = False
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 3
        Me.txtItiranDate.Value = New Date(2010, 6, 30, 16, 22, 9, 0)
        Me.txtItiranDate.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(102, 6)
        Me.txtItiranNum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(64, 18)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0"
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(14, 84)
        Me.spdMaster.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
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
        Me.spdMaster.Size = New System.Drawing.Size(1018, 438)
        Me.spdMaster.TabIndex = 8
        Me.spdMaster.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.SetViewportLeftColumn(0, 0, 4)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '必要な列数、行数を指定。行数は後でも設定できる（DeleteRowsイベントを使用）
        Me.spdMaster_Sheet1.ColumnCount = 495
        Me.spdMaster_Sheet1.NamedStyles = New FarPoint.Win.Spread.NamedStyleCollection()
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).StyleName = "styText"
        Me.spdMaster_Sheet1.Cells.Get(0, 1).Value = 12345678901234
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Tag = ""
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = 9999999
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = 9999999
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品名"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "品分類１"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "開始数量"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "開始重量"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "開始金額"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 110.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "商品名"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 279.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "品分類１"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 154.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "開始数量"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 83.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "開始重量"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 83.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "開始金額"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 139.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.FrozenColumnCount = 4
        NamedStyle3.BackColor = System.Drawing.Color.Empty
        NamedStyle3.CellType = CheckBoxCellType2
        NamedStyle3.ForeColor = System.Drawing.Color.Empty
        NamedStyle3.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle3.Locked = False
        NamedStyle3.Renderer = CheckBoxCellType2
        NamedStyle4.BackColor = System.Drawing.Color.Empty
        NamedStyle4.CellType = TextCellType2
        NamedStyle4.ForeColor = System.Drawing.Color.Empty
        NamedStyle4.Locked = True
        NamedStyle4.Renderer = TextCellType2
        NamedStyle4.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Sheet1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle3, NamedStyle4})
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ImeComp
        '
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.chkOnlyDataAri)
        Me.pnlItiranHead.Controls.Add(Me.lblZaikoKaisiYmd)
        Me.pnlItiranHead.Controls.Add(Me.Label8)
        Me.pnlItiranHead.Controls.Add(Me.lblSoukoNm)
        Me.pnlItiranHead.Controls.Add(Me.ItemRemarkLabel)
        Me.pnlItiranHead.Controls.Add(Me.txtSoukoCd)
        Me.pnlItiranHead.Controls.Add(Me.txtHinCd)
        Me.pnlItiranHead.Controls.Add(Me.Label1)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.ShowButton)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(1022, 145)
        Me.pnlItiranHead.TabIndex = 0
        '
        'chkOnlyDataAri
        '
        Me.chkOnlyDataAri.AutoSize = True
        Me.chkOnlyDataAri.Location = New System.Drawing.Point(483, 101)
        Me.chkOnlyDataAri.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOnlyDataAri.Name = "chkOnlyDataAri"
        Me.chkOnlyDataAri.Size = New System.Drawing.Size(210, 21)
        Me.chkOnlyDataAri.TabIndex = 4
        Me.chkOnlyDataAri.Text = "在庫登録済みのみ表示"
        Me.chkOnlyDataAri.UseVisualStyleBackColor = True
        '
        'lblZaikoKaisiYmd
        '
        Me.lblZaikoKaisiYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZaikoKaisiYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZaikoKaisiYmd.ForeColor = System.Drawing.Color.Blue
        Me.lblZaikoKaisiYmd.Location = New System.Drawing.Point(118, 17)
        Me.lblZaikoKaisiYmd.Name = "lblZaikoKaisiYmd"
        Me.lblZaikoKaisiYmd.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblZaikoKaisiYmd.Size = New System.Drawing.Size(126, 23)
        Me.lblZaikoKaisiYmd.TabIndex = 81
        Me.lblZaikoKaisiYmd.Text = "9999/99/99"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(24, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 23)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "在庫開始日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(181, 102)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(224, 17)
        Me.lblSoukoNm.TabIndex = 76
        Me.lblSoukoNm.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'ItemRemarkLabel
        '
        Me.ItemRemarkLabel.AutoSize = True
        Me.ItemRemarkLabel.Location = New System.Drawing.Point(270, 48)
        Me.ItemRemarkLabel.Name = "ItemRemarkLabel"
        Me.ItemRemarkLabel.Size = New System.Drawing.Size(224, 17)
        Me.ItemRemarkLabel.TabIndex = 76
        Me.ItemRemarkLabel.Text = "ＫＫＫＫＫＱＫＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSoukoCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSoukoCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSoukoCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(114, 98)
        Me.txtSoukoCd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Me.lblSoukoNm
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Nothing
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(63, 23)
        Me.txtSoukoCd.TabIndex = 3
        Me.txtSoukoCd.Text = "1234"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(114, 44)
        Me.txtHinCd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = False
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.ItemRemarkLabel
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = True
        Me.txtHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(147, 23)
        Me.txtHinCd.TabIndex = 0
        Me.txtHinCd.Text = "12345678901234"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 23)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "倉庫"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(24, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 23)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShowButton
        '
        Me.ShowButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ShowButton.ForeColor = System.Drawing.Color.White
        Me.ShowButton.Location = New System.Drawing.Point(731, 95)
        Me.ShowButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(114, 37)
        Me.ShowButton.TabIndex = 5
        Me.ShowButton.Text = "表示(F1)"
        Me.ShowButton.UseVisualStyleBackColor = False
        '
        'bgWorkerKousin
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(890, 15)
        Me.Ani_ProgressRev1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(114, 18)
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
        Me.lblSetumei.Location = New System.Drawing.Point(0, 9)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(98, 17)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 621)
        Me.pnlSetumei.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(905, 34)
        Me.pnlSetumei.TabIndex = 49
        '
        'OpeningStockForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(905, 697)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "FRM_F02_001"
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
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.pnlItiranHead.PerformLayout()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlItiranHead As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents ShowButton As Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtItiranDate As MiteRio.Ctl_GcColorDate
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents ItemRemarkLabel As Label
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblZaikoKaisiYmd As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkOnlyDataAri As Ctl_ColorCheck
End Class
