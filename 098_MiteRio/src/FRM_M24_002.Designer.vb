<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M24_002
    Inherits MiteRio.FRM_COM01_001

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
        Dim styDelBtn As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim styText As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M24_002))
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.pnlKobetuSpd = New System.Windows.Forms.Panel()
        Me.txtDummy = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.pnlKobetuCd = New System.Windows.Forms.Panel()
        Me.txtKozaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu.SuspendLayout()
        Me.pnlKobetuSpd.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetuCd.SuspendLayout()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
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
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "振込料入力"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlKobetu)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(17, 55)
        Me.pnl1.Size = New System.Drawing.Size(762, 248)
        Me.pnl1.TabIndex = 0
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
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
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(49, 12)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DisplayErrorMessage
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-727379969, 232, 0, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 1
        Me.txtItiranNum.Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.txtItiranNum.Visible = False
        '
        'pnlKobetu
        '
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuSpd)
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuCd)
        Me.pnlKobetu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu.Location = New System.Drawing.Point(0, 0)
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Size = New System.Drawing.Size(760, 230)
        Me.pnlKobetu.TabIndex = 0
        '
        'pnlKobetuSpd
        '
        Me.pnlKobetuSpd.Controls.Add(Me.txtItiranNum)
        Me.pnlKobetuSpd.Controls.Add(Me.txtDummy)
        Me.pnlKobetuSpd.Controls.Add(Me.cboItiranCombo)
        Me.pnlKobetuSpd.Controls.Add(Me.spdMaster)
        Me.pnlKobetuSpd.Location = New System.Drawing.Point(14, 56)
        Me.pnlKobetuSpd.Name = "pnlKobetuSpd"
        Me.pnlKobetuSpd.Size = New System.Drawing.Size(730, 160)
        Me.pnlKobetuSpd.TabIndex = 5
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.DropDown.AllowResize = False
        Me.txtDummy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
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
        styDelBtn.BackColor = System.Drawing.Color.Empty
        styDelBtn.CellType = CheckBoxCellType2
        styDelBtn.ForeColor = System.Drawing.Color.Empty
        styDelBtn.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        styDelBtn.Locked = False
        styDelBtn.Renderer = CheckBoxCellType2
        styText.BackColor = System.Drawing.Color.Empty
        styText.CellType = TextCellType2
        styText.ForeColor = System.Drawing.Color.Empty
        styText.Locked = True
        styText.Renderer = TextCellType2
        styText.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {styDelBtn, styText})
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
        Me.spdMaster_Bnr.ColumnCount = 6
        Me.spdMaster_Bnr.ColumnHeader.RowCount = 2
        Me.spdMaster_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Bnr.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spdMaster_Bnr.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Bnr.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Bnr.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 1).Value = 99999999999.0R
        Me.spdMaster_Bnr.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 2).Value = 9999999
        Me.spdMaster_Bnr.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 3).Value = 9999999
        Me.spdMaster_Bnr.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 4).Value = 9999999
        Me.spdMaster_Bnr.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMaster_Bnr.Cells.Get(0, 5).Value = 9999999
        Me.spdMaster_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 1).Value = "振込金額"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 4
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(0, 2).Value = "振込料"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 1).Value = "（～迄）"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 2).Value = "同行同支店"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 3).Value = "同行他支店"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 4).Value = "他行/文書"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 5).Value = "他行/電信"
        Me.spdMaster_Bnr.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMaster_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMaster_Bnr.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMaster_Bnr.Columns.Get(0).Width = 45.0!
        Me.spdMaster_Bnr.Columns.Get(1).Label = "（～迄）"
        Me.spdMaster_Bnr.Columns.Get(1).Width = 120.0!
        Me.spdMaster_Bnr.Columns.Get(2).Label = "同行同支店"
        Me.spdMaster_Bnr.Columns.Get(2).Width = 120.0!
        Me.spdMaster_Bnr.Columns.Get(3).Label = "同行他支店"
        Me.spdMaster_Bnr.Columns.Get(3).Width = 120.0!
        Me.spdMaster_Bnr.Columns.Get(4).Label = "他行/文書"
        Me.spdMaster_Bnr.Columns.Get(4).Width = 120.0!
        Me.spdMaster_Bnr.Columns.Get(5).Label = "他行/電信"
        Me.spdMaster_Bnr.Columns.Get(5).Width = 120.0!
        Me.spdMaster_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Bnr.FrozenColumnCount = 3
        Me.spdMaster_Bnr.Protect = True
        Me.spdMaster_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.Rows.Default.Height = 19.0!
        Me.spdMaster_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Bnr.SheetCornerStyle.Locked = False
        Me.spdMaster_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.spdMaster_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKobetuCd
        '
        Me.pnlKobetuCd.Controls.Add(Me.txtKozaCd)
        Me.pnlKobetuCd.Controls.Add(Me.lblKozaNm)
        Me.pnlKobetuCd.Controls.Add(Me.Label3)
        Me.pnlKobetuCd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetuCd.Location = New System.Drawing.Point(0, 0)
        Me.pnlKobetuCd.Name = "pnlKobetuCd"
        Me.pnlKobetuCd.Size = New System.Drawing.Size(760, 50)
        Me.pnlKobetuCd.TabIndex = 0
        '
        'txtKozaCd
        '
        Me.txtKozaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKozaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKozaCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKozaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKozaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKozaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKozaCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKozaCd.ForeColor = System.Drawing.Color.Black
        Me.txtKozaCd.Format = "Aa9"
        Me.txtKozaCd.HighlightText = True
        Me.txtKozaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKozaCd.Location = New System.Drawing.Point(98, 22)
        Me.txtKozaCd.MaxLength = 7
        Me.txtKozaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtKozaCd.Name = "txtKozaCd"
        Me.txtKozaCd.orgInvalidCdClear = True
        Me.txtKozaCd.orgLabelNm1 = Me.lblKozaNm
        Me.txtKozaCd.orgLabelNm2 = Nothing
        Me.txtKozaCd.orgLabelRm = Nothing
        Me.txtKozaCd.orgNeedKeyDownSansyo = True
        Me.txtKozaCd.orgNeedValidCheck = True
        Me.txtKozaCd.orgNeedZaikoYou = False
        Me.txtKozaCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKozaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtKozaCd.ReadOnly = True
        Me.txtKozaCd.Size = New System.Drawing.Size(84, 19)
        Me.txtKozaCd.TabIndex = 0
        Me.txtKozaCd.Text = "1234567"
        '
        'lblKozaNm
        '
        Me.lblKozaNm.AutoSize = True
        Me.lblKozaNm.Location = New System.Drawing.Point(190, 25)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(217, 13)
        Me.lblKozaNm.TabIndex = 53
        Me.lblKozaNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(21, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "取引口座"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImeComp
        '
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(12, 6)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgWorkerKousin
        '
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 355)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 26)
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
        'bgWorkerHyoji
        '
        '
        'FRM_M24_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 381)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_M24_002"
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
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu.ResumeLayout(False)
        Me.pnlKobetuSpd.ResumeLayout(False)
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetuCd.ResumeLayout(False)
        Me.pnlKobetuCd.PerformLayout()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlKobetuCd As System.Windows.Forms.Panel
    Friend WithEvents txtDummy As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlKobetuSpd As System.Windows.Forms.Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKozaNm As System.Windows.Forms.Label
    Friend WithEvents txtKozaCd As Ctl_GcCdBox
End Class
