Partial Class AccountItemForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountItemForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.cboTenkiKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBmnSiyo = New System.Windows.Forms.Label()
        Me.lblKaikeiSoftNm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpKmk = New System.Windows.Forms.GroupBox()
        Me.pnlKmk = New System.Windows.Forms.Panel()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.SpreadControl = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.cboTenkiKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpKmk.SuspendLayout()
        Me.pnlKmk.SuspendLayout()
        CType(Me.SpreadControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(1106, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1106, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblF10
        '
        Me.lblF10.Visible = False
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpKmk)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1106, 460)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(994, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1104, 43)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "転記種類選択"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.cboTenkiKbn)
        Me.pnlKey.Controls.Add(Me.Label3)
        Me.pnlKey.Controls.Add(Me.lblBmnSiyo)
        Me.pnlKey.Controls.Add(Me.lblKaikeiSoftNm)
        Me.pnlKey.Controls.Add(Me.Label2)
        Me.pnlKey.Controls.Add(Me.Label1)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1098, 24)
        Me.pnlKey.TabIndex = 0
        '
        'cboTenkiKbn
        '
        Me.cboTenkiKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboTenkiKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTenkiKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTenkiKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTenkiKbn.DropDown.AllowResize = False
        Me.cboTenkiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenkiKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTenkiKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTenkiKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTenkiKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTenkiKbn.ListHeaderPane.Visible = False
        Me.cboTenkiKbn.Location = New System.Drawing.Point(500, 1)
        Me.cboTenkiKbn.Name = "cboTenkiKbn"
        Me.cboTenkiKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTenkiKbn.Size = New System.Drawing.Size(110, 19)
        Me.cboTenkiKbn.Spin.Wrap = False
        Me.cboTenkiKbn.TabIndex = 63
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(420, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "転記種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBmnSiyo
        '
        Me.lblBmnSiyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblBmnSiyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBmnSiyo.ForeColor = System.Drawing.Color.Black
        Me.lblBmnSiyo.Location = New System.Drawing.Point(330, 1)
        Me.lblBmnSiyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBmnSiyo.Name = "lblBmnSiyo"
        Me.lblBmnSiyo.Size = New System.Drawing.Size(40, 19)
        Me.lblBmnSiyo.TabIndex = 9
        Me.lblBmnSiyo.Text = "有り"
        Me.lblBmnSiyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaikeiSoftNm
        '
        Me.lblKaikeiSoftNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaikeiSoftNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaikeiSoftNm.ForeColor = System.Drawing.Color.Black
        Me.lblKaikeiSoftNm.Location = New System.Drawing.Point(80, 1)
        Me.lblKaikeiSoftNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaikeiSoftNm.Name = "lblKaikeiSoftNm"
        Me.lblKaikeiSoftNm.Size = New System.Drawing.Size(125, 19)
        Me.lblKaikeiSoftNm.TabIndex = 8
        Me.lblKaikeiSoftNm.Text = "大蔵大臣"
        Me.lblKaikeiSoftNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(250, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "部門使用"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "会計ソフト"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1106, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1106, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpKmk
        '
        Me.grpKmk.BackColor = System.Drawing.Color.Transparent
        Me.grpKmk.Controls.Add(Me.pnlKmk)
        Me.grpKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKmk.Location = New System.Drawing.Point(0, 43)
        Me.grpKmk.Name = "grpKmk"
        Me.grpKmk.Size = New System.Drawing.Size(1104, 415)
        Me.grpKmk.TabIndex = 3
        Me.grpKmk.TabStop = False
        Me.grpKmk.Text = "科目情報"
        '
        'pnlKmk
        '
        Me.pnlKmk.Controls.Add(Me.btnEditor)
        Me.pnlKmk.Controls.Add(Me.SpreadControl)
        Me.pnlKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKmk.Location = New System.Drawing.Point(3, 16)
        Me.pnlKmk.Name = "pnlKmk"
        Me.pnlKmk.Size = New System.Drawing.Size(1098, 396)
        Me.pnlKmk.TabIndex = 0
        '
        'btnEditor
        '
        Me.btnEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditor.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnEditor.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEditor.ForeColor = System.Drawing.Color.White
        Me.btnEditor.Location = New System.Drawing.Point(265, 108)
        Me.btnEditor.Name = "btnEditor"
        Me.btnEditor.Size = New System.Drawing.Size(80, 22)
        Me.btnEditor.TabIndex = 0
        Me.btnEditor.Text = "編集"
        Me.btnEditor.UseVisualStyleBackColor = False
        Me.btnEditor.Visible = False
        '
        'SpreadControl
        '
        Me.SpreadControl.AccessibleDescription = "spd1, 売上, Row 0, Column 0, "
        Me.SpreadControl.AllowUserZoom = False
        Me.SpreadControl.AutoClipboard = False
        Me.SpreadControl.BackColor = System.Drawing.Color.Transparent
        Me.SpreadControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SpreadControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpreadControl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SpreadControl.Location = New System.Drawing.Point(0, 0)
        Me.SpreadControl.Name = "spd1"
        Me.SpreadControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SpreadControl.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.SpreadControl.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.SpreadControl.Size = New System.Drawing.Size(1098, 396)
        Me.SpreadControl.TabIndex = 8
        Me.SpreadControl.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.SpreadControl.TabStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SpreadControl.TabStrip.ButtonPolicy = FarPoint.Win.Spread.TabStripButtonPolicy.AsNeeded
        Me.SpreadControl.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SpreadControl.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
        Me.SpreadControl.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.SpreadControl.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.SpreadControl.SetViewportLeftColumn(0, 0, 3)
        Me.SpreadControl.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "売上"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 43
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXX"
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = "編集"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = "■"
        Me.spd1_Main.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 5).Value = "■"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 6).Value = "■"
        Me.spd1_Main.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 8).Value = "■"
        Me.spd1_Main.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 2).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).Value = False
        Me.spd1_Main.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 3).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 3).Value = "XXXX:ＫＫＫＫＱＫＫ"
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 4).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 4).Value = "XXXX:ＫＫＫＫＱＫＫ"
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 5).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 5).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 5).Value = "XXXX:ＫＫＫＫＱＫＫ"
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 6).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 6).Value = "XXXX:ＫＫＫＫＱＫＫ"
        Me.spd1_Main.Cells.Get(1, 7).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 7).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 7).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 7).Value = "XXXX:ＫＫＫＫＱＫＫ"
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(1, 8).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Main.Cells.Get(1, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Main.Cells.Get(1, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 8).Value = "XXXX:ＫＫＫＫＱＫＫ"
        CType(Me.spd1_Main.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd1_Main.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "現掛"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "編集"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "借" & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & "方"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 3
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "貸" & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & Global.Microsoft.VisualBasic.ChrW(12288) & "方"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "部門"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "勘定科目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "補助科目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "部門"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "勘定科目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "補助科目"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        CType(Me.spd1_Main.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spd1_Main.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(0).Label = "略名"
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 55.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(1).Label = "区分"
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 45.0!
        Me.spd1_Main.Columns.Get(2).Label = "削除"
        Me.spd1_Main.Columns.Get(2).Width = 50.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(3).Label = "部門"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 141.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "勘定科目"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 160.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "補助科目"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 150.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(6).Label = "部門"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 141.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Label = "勘定科目"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 160.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "補助科目"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 150.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 3
        '  行ヘッダ
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd1_Main.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 29.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.spd1_Main.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        '  その他
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(137, 26)
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(136, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountItemForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1106, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(550, 510)
        Me.Name = "FRM_C84_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.cboTenkiKbn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpKmk.ResumeLayout(False)
        Me.pnlKmk.ResumeLayout(False)
        CType(Me.SpreadControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
