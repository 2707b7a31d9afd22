<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F01_001
    Inherits FRM_COM01_001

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
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F01_001))
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblKoumokuSetumei = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.listViewSaki = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnOutTemplate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.listViewMoto = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblSelectSur = New System.Windows.Forms.Label()
        Me.lblImportSur = New System.Windows.Forms.Label()
        Me.lblSetumei2 = New System.Windows.Forms.Label()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.radKugiri_Comma = New MiteRio.Ctl_ColorRadio()
        Me.radKugiri_Tab = New MiteRio.Ctl_ColorRadio()
        Me.pnlMoji = New System.Windows.Forms.Panel()
        Me.radMoji_UTF8 = New MiteRio.Ctl_ColorRadio()
        Me.radMoji_ShiftJIS = New MiteRio.Ctl_ColorRadio()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.radFrom_Clip = New MiteRio.Ctl_ColorRadio()
        Me.radFrom_File = New MiteRio.Ctl_ColorRadio()
        Me.btnReadClip = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboMaster = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKoumokuId = New MiteRio.Ctl_ColorCheck()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlMoji.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.cboMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 528)
        Me.pnlFoot.Size = New System.Drawing.Size(802, 42)
        Me.pnlFoot.TabIndex = 1
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = "取込"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(802, 34)
        Me.lblFrmTitle.Text = "マスタインポート"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblKoumokuSetumei)
        Me.pnl1.Controls.Add(Me.Panel3)
        Me.pnl1.Controls.Add(Me.listViewMoto)
        Me.pnl1.Controls.Add(Me.pnlPreview)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(802, 494)
        Me.pnl1.TabIndex = 0
        '
        'lblKoumokuSetumei
        '
        Me.lblKoumokuSetumei.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lblKoumokuSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblKoumokuSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumokuSetumei.Location = New System.Drawing.Point(482, 249)
        Me.lblKoumokuSetumei.Name = "lblKoumokuSetumei"
        Me.lblKoumokuSetumei.Padding = New System.Windows.Forms.Padding(15, 20, 10, 10)
        Me.lblKoumokuSetumei.Size = New System.Drawing.Size(316, 49)
        Me.lblKoumokuSetumei.TabIndex = 27
        Me.lblKoumokuSetumei.Text = "Label1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.listViewSaki)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(236, 249)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Panel3.Size = New System.Drawing.Size(246, 49)
        Me.Panel3.TabIndex = 30
        '
        'listViewSaki
        '
        Me.listViewSaki.AllowDrop = True
        Me.listViewSaki.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.listViewSaki.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listViewSaki.Location = New System.Drawing.Point(10, 0)
        Me.listViewSaki.Name = "listViewSaki"
        Me.listViewSaki.Size = New System.Drawing.Size(236, 49)
        Me.listViewSaki.TabIndex = 16
        Me.listViewSaki.UseCompatibleStateImageBehavior = False
        Me.listViewSaki.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "インポート項目"
        Me.ColumnHeader2.Width = 216
        '
        'pnlPreview
        '
        Me.pnlPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPreview.Controls.Add(Me.spdMain)
        Me.pnlPreview.Controls.Add(Me.Panel4)
        Me.pnlPreview.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPreview.Location = New System.Drawing.Point(0, 298)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlPreview.Size = New System.Drawing.Size(798, 192)
        Me.pnlPreview.TabIndex = 28
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMain.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(1, 33)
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
        Me.spdMain.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(794, 156)
        Me.spdMain.TabIndex = 9
        Me.spdMain.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 10
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 5
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = 1234567
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = CType(2, FarPoint.Win.Spread.CellType.DateTimeFormat)
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 4).CellType = DateTimeCellType1
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = CType(2, FarPoint.Win.Spread.CellType.DateTimeFormat)
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        '
        '
        '
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'spdMain_Sheet1.ColumnHeader
        '
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "更新日時"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 17.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 17.0!
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 291.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 118.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 111.0!
        Me.spdMain_Sheet1.Columns.Get(6).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(7).Width = 43.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.CellType = TextCellType2
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = True
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.DefaultStyle.Renderer = TextCellType2
        Me.spdMain_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        '
        '
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        '
        '
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None)
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 17.0!
        Me.spdMain_Sheet1.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnOutTemplate)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(794, 32)
        Me.Panel4.TabIndex = 10
        '
        'btnOutTemplate
        '
        Me.btnOutTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOutTemplate.ForeColor = System.Drawing.Color.White
        Me.btnOutTemplate.Location = New System.Drawing.Point(406, 4)
        Me.btnOutTemplate.Name = "btnOutTemplate"
        Me.btnOutTemplate.Size = New System.Drawing.Size(300, 25)
        Me.btnOutTemplate.TabIndex = 3
        Me.btnOutTemplate.Text = "インポート項目のエクセル（雛形）出力"
        Me.btnOutTemplate.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "(ﾌﾟﾚﾋﾞｭｰ)　先頭5行までの読み込み内容を表示します"
        '
        'listViewMoto
        '
        Me.listViewMoto.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.listViewMoto.Dock = System.Windows.Forms.DockStyle.Left
        Me.listViewMoto.Location = New System.Drawing.Point(0, 249)
        Me.listViewMoto.Name = "listViewMoto"
        Me.listViewMoto.Size = New System.Drawing.Size(236, 49)
        Me.listViewMoto.TabIndex = 26
        Me.listViewMoto.UseCompatibleStateImageBehavior = False
        Me.listViewMoto.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "項目リスト"
        Me.ColumnHeader1.Width = 216
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblSelectSur)
        Me.Panel2.Controls.Add(Me.lblImportSur)
        Me.Panel2.Controls.Add(Me.lblSetumei2)
        Me.Panel2.Controls.Add(Me.lblSetumei)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 118)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(798, 131)
        Me.Panel2.TabIndex = 29
        '
        'lblSelectSur
        '
        Me.lblSelectSur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSelectSur.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelectSur.ForeColor = System.Drawing.Color.Black
        Me.lblSelectSur.Location = New System.Drawing.Point(102, 113)
        Me.lblSelectSur.Name = "lblSelectSur"
        Me.lblSelectSur.Size = New System.Drawing.Size(136, 16)
        Me.lblSelectSur.TabIndex = 26
        Me.lblSelectSur.Text = "選択項目数：999"
        '
        'lblImportSur
        '
        Me.lblImportSur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblImportSur.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblImportSur.ForeColor = System.Drawing.Color.Black
        Me.lblImportSur.Location = New System.Drawing.Point(248, 113)
        Me.lblImportSur.Name = "lblImportSur"
        Me.lblImportSur.Size = New System.Drawing.Size(136, 16)
        Me.lblImportSur.TabIndex = 25
        Me.lblImportSur.Text = "インポート項目数：999"
        '
        'lblSetumei2
        '
        Me.lblSetumei2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSetumei2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei2.ForeColor = System.Drawing.Color.Red
        Me.lblSetumei2.Location = New System.Drawing.Point(10, 100)
        Me.lblSetumei2.Name = "lblSetumei2"
        Me.lblSetumei2.Size = New System.Drawing.Size(228, 26)
        Me.lblSetumei2.TabIndex = 24
        Me.lblSetumei2.Text = "構成商品マスタのインポートは全て必須項目です"
        '
        'lblSetumei
        '
        Me.lblSetumei.Location = New System.Drawing.Point(9, 6)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Padding = New System.Windows.Forms.Padding(3)
        Me.lblSetumei.Size = New System.Drawing.Size(731, 79)
        Me.lblSetumei.TabIndex = 23
        Me.lblSetumei.Text = "項目がタブ区切りになっているテキストファイルを読み込みます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1行目が項目タイトルの場合は「２行目から読み込み」チェックをONに" &
    "してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "項目リスト（左側）からインポートしたい項目を選択して、" &
    "インポート項目（右側）へドラッグアンドドロップしてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(248, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(459, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "赤文字は必須項目のため、位置の移動やインポート項目からの削除はできません"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(176, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "文字ｺｰﾄﾞ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(358, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "区切り文字"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.pnlMoji)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.btnReadClip)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cboMaster)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.btnSansyo)
        Me.Panel1.Controls.Add(Me.txtFilePath)
        Me.Panel1.Controls.Add(Me.chkKoumokuId)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(798, 118)
        Me.Panel1.TabIndex = 28
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(359, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "区切り文字"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.radKugiri_Comma)
        Me.Panel6.Controls.Add(Me.radKugiri_Tab)
        Me.Panel6.Location = New System.Drawing.Point(442, 90)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(199, 20)
        Me.Panel6.TabIndex = 6
        '
        'radKugiri_Comma
        '
        Me.radKugiri_Comma.AutoSize = True
        Me.radKugiri_Comma.Location = New System.Drawing.Point(89, 1)
        Me.radKugiri_Comma.Name = "radKugiri_Comma"
        Me.radKugiri_Comma.Size = New System.Drawing.Size(88, 17)
        Me.radKugiri_Comma.TabIndex = 1
        Me.radKugiri_Comma.Text = ",(カンマ)"
        Me.radKugiri_Comma.UseVisualStyleBackColor = True
        '
        'radKugiri_Tab
        '
        Me.radKugiri_Tab.AutoSize = True
        Me.radKugiri_Tab.Checked = True
        Me.radKugiri_Tab.Location = New System.Drawing.Point(9, 1)
        Me.radKugiri_Tab.Name = "radKugiri_Tab"
        Me.radKugiri_Tab.Size = New System.Drawing.Size(53, 17)
        Me.radKugiri_Tab.TabIndex = 0
        Me.radKugiri_Tab.TabStop = True
        Me.radKugiri_Tab.Text = "タブ"
        Me.radKugiri_Tab.UseVisualStyleBackColor = True
        '
        'pnlMoji
        '
        Me.pnlMoji.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMoji.Controls.Add(Me.radMoji_UTF8)
        Me.pnlMoji.Controls.Add(Me.radMoji_ShiftJIS)
        Me.pnlMoji.Location = New System.Drawing.Point(96, 90)
        Me.pnlMoji.Name = "pnlMoji"
        Me.pnlMoji.Size = New System.Drawing.Size(223, 20)
        Me.pnlMoji.TabIndex = 5
        '
        'radMoji_UTF8
        '
        Me.radMoji_UTF8.AutoSize = True
        Me.radMoji_UTF8.Location = New System.Drawing.Point(132, 1)
        Me.radMoji_UTF8.Name = "radMoji_UTF8"
        Me.radMoji_UTF8.Size = New System.Drawing.Size(60, 17)
        Me.radMoji_UTF8.TabIndex = 1
        Me.radMoji_UTF8.Text = "UTF-8"
        Me.radMoji_UTF8.UseVisualStyleBackColor = True
        '
        'radMoji_ShiftJIS
        '
        Me.radMoji_ShiftJIS.AutoSize = True
        Me.radMoji_ShiftJIS.Checked = True
        Me.radMoji_ShiftJIS.Location = New System.Drawing.Point(9, 1)
        Me.radMoji_ShiftJIS.Name = "radMoji_ShiftJIS"
        Me.radMoji_ShiftJIS.Size = New System.Drawing.Size(88, 17)
        Me.radMoji_ShiftJIS.TabIndex = 0
        Me.radMoji_ShiftJIS.TabStop = True
        Me.radMoji_ShiftJIS.Text = "シフトJIS"
        Me.radMoji_ShiftJIS.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "文字ｺｰﾄﾞ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.radFrom_Clip)
        Me.Panel5.Controls.Add(Me.radFrom_File)
        Me.Panel5.Location = New System.Drawing.Point(96, 39)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(304, 20)
        Me.Panel5.TabIndex = 1
        '
        'radFrom_Clip
        '
        Me.radFrom_Clip.AutoSize = True
        Me.radFrom_Clip.Location = New System.Drawing.Point(132, 1)
        Me.radFrom_Clip.Name = "radFrom_Clip"
        Me.radFrom_Clip.Size = New System.Drawing.Size(151, 17)
        Me.radFrom_Clip.TabIndex = 1
        Me.radFrom_Clip.Text = "クリップボードから"
        Me.radFrom_Clip.UseVisualStyleBackColor = True
        '
        'radFrom_File
        '
        Me.radFrom_File.AutoSize = True
        Me.radFrom_File.Checked = True
        Me.radFrom_File.Location = New System.Drawing.Point(9, 1)
        Me.radFrom_File.Name = "radFrom_File"
        Me.radFrom_File.Size = New System.Drawing.Size(109, 17)
        Me.radFrom_File.TabIndex = 0
        Me.radFrom_File.TabStop = True
        Me.radFrom_File.Text = "ファイルから"
        Me.radFrom_File.UseVisualStyleBackColor = True
        '
        'btnReadClip
        '
        Me.btnReadClip.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReadClip.ForeColor = System.Drawing.Color.White
        Me.btnReadClip.Location = New System.Drawing.Point(408, 38)
        Me.btnReadClip.Name = "btnReadClip"
        Me.btnReadClip.Size = New System.Drawing.Size(209, 23)
        Me.btnReadClip.TabIndex = 2
        Me.btnReadClip.Text = "クリップボードから読み込み"
        Me.btnReadClip.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(19, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "読込方法"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(19, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "マスタ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboMaster
        '
        Me.cboMaster.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboMaster.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboMaster.DropDown.AllowResize = False
        Me.cboMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaster.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboMaster.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboMaster.ListHeaderPane.Visible = False
        Me.cboMaster.Location = New System.Drawing.Point(96, 14)
        Me.cboMaster.Name = "cboMaster"
        Me.cboMaster.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboMaster.Size = New System.Drawing.Size(238, 19)
        Me.cboMaster.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(19, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ファイル"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(531, 62)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(86, 23)
        Me.btnSansyo.TabIndex = 4
        Me.btnSansyo.Text = "参照(&S)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtFilePath.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.DropDown.AllowDrop = False
        Me.txtFilePath.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtFilePath.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFilePath.Location = New System.Drawing.Point(96, 65)
        Me.txtFilePath.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(431, 19)
        Me.txtFilePath.TabIndex = 3
        '
        'chkKoumokuId
        '
        Me.chkKoumokuId.AutoSize = True
        Me.chkKoumokuId.Location = New System.Drawing.Point(534, 16)
        Me.chkKoumokuId.Name = "chkKoumokuId"
        Me.chkKoumokuId.Size = New System.Drawing.Size(152, 17)
        Me.chkKoumokuId.TabIndex = 7
        Me.chkKoumokuId.Text = "２行目から読み込み"
        Me.chkKoumokuId.UseVisualStyleBackColor = True
        '
        'FRM_F01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(802, 570)
        Me.Name = "FRM_F01_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pnlMoji.ResumeLayout(False)
        Me.pnlMoji.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.cboMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKoumokuSetumei As Windows.Forms.Label
    Friend WithEvents Panel3 As Windows.Forms.Panel
    Friend WithEvents listViewSaki As Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As Windows.Forms.ColumnHeader
    Friend WithEvents listViewMoto As Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As Windows.Forms.ColumnHeader
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents lblSelectSur As Windows.Forms.Label
    Friend WithEvents lblImportSur As Windows.Forms.Label
    Friend WithEvents lblSetumei2 As Windows.Forms.Label
    Friend WithEvents lblSetumei As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents cboMaster As Ctl_GcColorCombo
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents btnSansyo As Windows.Forms.Button
    Friend WithEvents txtFilePath As Ctl_GcColorText
    Friend WithEvents chkKoumokuId As Ctl_ColorCheck
    Friend WithEvents pnlPreview As Windows.Forms.Panel
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel4 As Windows.Forms.Panel
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Panel5 As Windows.Forms.Panel
    Friend WithEvents radFrom_Clip As Ctl_ColorRadio
    Friend WithEvents radFrom_File As Ctl_ColorRadio
    Friend WithEvents btnReadClip As Windows.Forms.Button
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents btnOutTemplate As Windows.Forms.Button
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents pnlMoji As Windows.Forms.Panel
    Friend WithEvents radMoji_UTF8 As Ctl_ColorRadio
    Friend WithEvents radMoji_ShiftJIS As Ctl_ColorRadio
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Panel6 As Windows.Forms.Panel
    Friend WithEvents radKugiri_Comma As Ctl_ColorRadio
    Friend WithEvents radKugiri_Tab As Ctl_ColorRadio
End Class
