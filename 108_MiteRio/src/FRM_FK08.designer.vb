<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK08
    Inherits System.Windows.Forms.Form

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
    Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK08))
    Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOk = New System.Windows.Forms.Button()
    Me.pnlTitle = New System.Windows.Forms.Panel()
    Me.lblTankaFl = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.pnl1 = New System.Windows.Forms.Panel()
    Me.grpSelect = New System.Windows.Forms.GroupBox()
    Me.spd1 = New FarPoint.Win.Spread.FpSpread()
    Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
    Me.grpCalc = New System.Windows.Forms.GroupBox()
    Me.lblTnk = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.lblTkaKakeRate_Per = New System.Windows.Forms.Label()
    Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
    Me.SpinButton1 = New GrapeCity.Win.Editors.SpinButton()
    Me.lblTkaKakeRate_Title = New System.Windows.Forms.Label()
    Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
    Me.lblTukaCd_Title = New System.Windows.Forms.Label()
    Me.lblTukaCd = New System.Windows.Forms.Label()
    Me.tlpFoot.SuspendLayout()
    Me.pnlTitle.SuspendLayout()
    Me.pnl1.SuspendLayout()
    Me.grpSelect.SuspendLayout()
    CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpCalc.SuspendLayout()
    CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tlpFoot
    '
    Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
    Me.tlpFoot.ColumnCount = 3
    Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
    Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
    Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
    Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
    Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.tlpFoot.Location = New System.Drawing.Point(0, 309)
    Me.tlpFoot.Name = "tlpFoot"
    Me.tlpFoot.RowCount = 1
    Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpFoot.Size = New System.Drawing.Size(538, 34)
    Me.tlpFoot.TabIndex = 2
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
    Me.btnCancel.ForeColor = System.Drawing.Color.White
    Me.btnCancel.Location = New System.Drawing.Point(417, 3)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(117, 27)
    Me.btnCancel.TabIndex = 5
    Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'btnOk
    '
    Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
    Me.btnOk.ForeColor = System.Drawing.Color.White
    Me.btnOk.Location = New System.Drawing.Point(293, 3)
    Me.btnOk.Name = "btnOk"
    Me.btnOk.Size = New System.Drawing.Size(117, 27)
    Me.btnOk.TabIndex = 4
    Me.btnOk.Text = "OK(F5)"
    Me.btnOk.UseVisualStyleBackColor = False
    '
    'pnlTitle
    '
    Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
    Me.pnlTitle.Controls.Add(Me.lblTukaCd)
    Me.pnlTitle.Controls.Add(Me.lblTankaFl)
    Me.pnlTitle.Controls.Add(Me.lblTukaCd_Title)
    Me.pnlTitle.Controls.Add(Me.Label1)
    Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
    Me.pnlTitle.Name = "pnlTitle"
    Me.pnlTitle.Size = New System.Drawing.Size(538, 30)
    Me.pnlTitle.TabIndex = 0
    '
    'lblTankaFl
    '
    Me.lblTankaFl.ForeColor = System.Drawing.Color.Black
    Me.lblTankaFl.Location = New System.Drawing.Point(75, 6)
    Me.lblTankaFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTankaFl.Name = "lblTankaFl"
    Me.lblTankaFl.Size = New System.Drawing.Size(50, 19)
    Me.lblTankaFl.TabIndex = 5
    Me.lblTankaFl.Text = "ＫＫＫ"
    Me.lblTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(5, 6)
    Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(70, 19)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "単価区分"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'pnl1
    '
    Me.pnl1.Controls.Add(Me.grpSelect)
    Me.pnl1.Controls.Add(Me.grpCalc)
    Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl1.Location = New System.Drawing.Point(0, 30)
    Me.pnl1.Name = "pnl1"
    Me.pnl1.Size = New System.Drawing.Size(538, 279)
    Me.pnl1.TabIndex = 1
    '
    'grpSelect
    '
    Me.grpSelect.BackColor = System.Drawing.Color.Transparent
    Me.grpSelect.Controls.Add(Me.spd1)
    Me.grpSelect.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grpSelect.Location = New System.Drawing.Point(0, 0)
    Me.grpSelect.Name = "grpSelect"
    Me.grpSelect.Size = New System.Drawing.Size(538, 229)
    Me.grpSelect.TabIndex = 19
    Me.grpSelect.TabStop = False
    Me.grpSelect.Text = "単価選択"
    '
    'spd1
    '
    Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
    Me.spd1.AllowUserZoom = False
    Me.spd1.AutoClipboard = False
    Me.spd1.BackColor = System.Drawing.Color.Transparent
    Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
    Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.spd1.Location = New System.Drawing.Point(3, 16)
    Me.spd1.Name = "spd1"
    Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
    Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
    Me.spd1.Size = New System.Drawing.Size(532, 210)
    Me.spd1.TabIndex = 19
    Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1.SetViewportLeftColumn(0, 0, 2)
    Me.spd1.SetActiveViewport(0, 0, -1)
    '
    'spd1_Main
    '
    Me.spd1_Main.Reset()
    Me.spd1_Main.SheetName = "Main"
    Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
    '設定タブの[列設定]で[列数]を設定してください
    Me.spd1_Main.ColumnCount = 1
    '設定タブの[行設定]で[行数]を設定してください
    Me.spd1_Main.RowCount = 9
    Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
    Me.spd1_Main.Cells.Get(0, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(1, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(2, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(3, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(4, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(5, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(6, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(7, 0).Value = "9,999,999.9999"
    Me.spd1_Main.Cells.Get(8, 0).Value = "9,999,999.9999"
    Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
    Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
    Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
    Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
    Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
    Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
    Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
    Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
    Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
    Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
    Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
    Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
    Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
    Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "登録税込単価"
    Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
    Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
    Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
    Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
    Me.spd1_Main.Columns.Get(0).CellType = TextCellType1
    Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
    Me.spd1_Main.Columns.Get(0).Label = "登録税込単価"
    Me.spd1_Main.Columns.Get(0).Locked = True
    Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
    Me.spd1_Main.Columns.Get(0).Width = 155.0!
    Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
    Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spd1_Main.DefaultStyle.Locked = True
    Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
    Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
    Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
    Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
    Me.spd1_Main.FilterBarHeaderStyle.Locked = False
    Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
    Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.FrozenColumnCount = 2
    Me.spd1_Main.Protect = True
    Me.spd1_Main.RowHeader.Cells.Get(0, 0).Value = "売上単価1"
    Me.spd1_Main.RowHeader.Cells.Get(1, 0).Value = "売上単価2"
    Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "売上単価3"
    Me.spd1_Main.RowHeader.Cells.Get(3, 0).Value = "売上単価4"
    Me.spd1_Main.RowHeader.Cells.Get(4, 0).Value = "標準原価単価"
    Me.spd1_Main.RowHeader.Cells.Get(5, 0).Value = "標準売上単価"
    Me.spd1_Main.RowHeader.Cells.Get(6, 0).Value = "得意先商品別単価"
    Me.spd1_Main.RowHeader.Cells.Get(7, 0).Value = "数量別単価(納入先無)"
    Me.spd1_Main.RowHeader.Cells.Get(8, 0).Value = "数量別単価(納入先有)"
    Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
    Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.RowHeader.Columns.Get(0).Width = 195.0!
    Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
    Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
    Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
    Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
    Me.spd1_Main.Rows.Default.Height = 21.0!
    Me.spd1_Main.Rows.Default.Resizable = False
    Me.spd1_Main.Rows.Get(0).Label = "売上単価1"
    Me.spd1_Main.Rows.Get(1).Label = "売上単価2"
    Me.spd1_Main.Rows.Get(2).Label = "売上単価3"
    Me.spd1_Main.Rows.Get(3).Label = "売上単価4"
    Me.spd1_Main.Rows.Get(4).Label = "標準原価単価"
    Me.spd1_Main.Rows.Get(5).Label = "標準売上単価"
    Me.spd1_Main.Rows.Get(6).Label = "得意先商品別単価"
    Me.spd1_Main.Rows.Get(7).Label = "数量別単価(納入先無)"
    Me.spd1_Main.Rows.Get(8).Label = "数量別単価(納入先有)"
    Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
    Me.spd1_Main.SheetCornerStyle.Locked = False
    Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
    Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
    '
    'grpCalc
    '
    Me.grpCalc.BackColor = System.Drawing.Color.Transparent
    Me.grpCalc.Controls.Add(Me.lblTnk)
    Me.grpCalc.Controls.Add(Me.Label2)
    Me.grpCalc.Controls.Add(Me.lblTkaKakeRate_Per)
    Me.grpCalc.Controls.Add(Me.txtTkaKakeRate)
    Me.grpCalc.Controls.Add(Me.lblTkaKakeRate_Title)
    Me.grpCalc.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.grpCalc.Location = New System.Drawing.Point(0, 229)
    Me.grpCalc.Name = "grpCalc"
    Me.grpCalc.Size = New System.Drawing.Size(538, 50)
    Me.grpCalc.TabIndex = 20
    Me.grpCalc.TabStop = False
    Me.grpCalc.Text = "単価計算"
    '
    'lblTnk
    '
    Me.lblTnk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblTnk.ForeColor = System.Drawing.Color.Black
    Me.lblTnk.Location = New System.Drawing.Point(299, 17)
    Me.lblTnk.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTnk.Name = "lblTnk"
    Me.lblTnk.Size = New System.Drawing.Size(133, 19)
    Me.lblTnk.TabIndex = 17
    Me.lblTnk.Text = "9,999,999.9999"
    Me.lblTnk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Black
    Me.Label2.Location = New System.Drawing.Point(229, 17)
    Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(70, 19)
    Me.Label2.TabIndex = 16
    Me.Label2.Text = "採用単価"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTkaKakeRate_Per
    '
    Me.lblTkaKakeRate_Per.BackColor = System.Drawing.Color.Transparent
    Me.lblTkaKakeRate_Per.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblTkaKakeRate_Per.ForeColor = System.Drawing.Color.Black
    Me.lblTkaKakeRate_Per.Location = New System.Drawing.Point(190, 17)
    Me.lblTkaKakeRate_Per.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTkaKakeRate_Per.Name = "lblTkaKakeRate_Per"
    Me.lblTkaKakeRate_Per.Size = New System.Drawing.Size(20, 19)
    Me.lblTkaKakeRate_Per.TabIndex = 15
    Me.lblTkaKakeRate_Per.Text = "％"
    Me.lblTkaKakeRate_Per.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtTkaKakeRate
    '
    Me.txtTkaKakeRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
    Me.txtTkaKakeRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
    Me.txtTkaKakeRate.DisabledBackColor = System.Drawing.Color.PaleGreen
    Me.txtTkaKakeRate.DisabledForeColor = System.Drawing.Color.Black
    Me.txtTkaKakeRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
    Me.txtTkaKakeRate.HighlightText = True
    Me.txtTkaKakeRate.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtTkaKakeRate.Location = New System.Drawing.Point(142, 17)
    Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
    Me.txtTkaKakeRate.orgDisableArrowKeys = False
    Me.txtTkaKakeRate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AutoCorrect
    Me.txtTkaKakeRate.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
    Me.txtTkaKakeRate.orgMinValue = New Decimal(New Integer() {255, 0, 0, -2147483648})
    Me.txtTkaKakeRate.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton1})
    Me.txtTkaKakeRate.Size = New System.Drawing.Size(48, 19)
    Me.txtTkaKakeRate.Spin.Wrap = False
    Me.txtTkaKakeRate.TabIndex = 14
    Me.txtTkaKakeRate.Value = New Decimal(New Integer() {255, 0, 0, 0})
    '
    'SpinButton1
    '
    Me.SpinButton1.Name = "SpinButton1"
    Me.SpinButton1.Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
    '
    'lblTkaKakeRate_Title
    '
    Me.lblTkaKakeRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.lblTkaKakeRate_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblTkaKakeRate_Title.ForeColor = System.Drawing.Color.Black
    Me.lblTkaKakeRate_Title.Location = New System.Drawing.Point(9, 17)
    Me.lblTkaKakeRate_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTkaKakeRate_Title.Name = "lblTkaKakeRate_Title"
    Me.lblTkaKakeRate_Title.Size = New System.Drawing.Size(133, 19)
    Me.lblTkaKakeRate_Title.TabIndex = 5
    Me.lblTkaKakeRate_Title.Text = "得意先別商品掛率"
    Me.lblTkaKakeRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTukaCd_Title
    '
    Me.lblTukaCd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.lblTukaCd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblTukaCd_Title.ForeColor = System.Drawing.Color.Black
    Me.lblTukaCd_Title.Location = New System.Drawing.Point(190, 6)
    Me.lblTukaCd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
    Me.lblTukaCd_Title.Size = New System.Drawing.Size(70, 19)
    Me.lblTukaCd_Title.TabIndex = 4
    Me.lblTukaCd_Title.Text = "通貨"
    Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTukaCd
    '
    Me.lblTukaCd.ForeColor = System.Drawing.Color.Black
    Me.lblTukaCd.Location = New System.Drawing.Point(260, 7)
    Me.lblTukaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
    Me.lblTukaCd.Name = "lblTukaCd"
    Me.lblTukaCd.Size = New System.Drawing.Size(50, 19)
    Me.lblTukaCd.TabIndex = 5
    Me.lblTukaCd.Text = "ＫＫＫ"
    Me.lblTukaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'FRM_FK08
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(538, 343)
    Me.Controls.Add(Me.pnl1)
    Me.Controls.Add(Me.pnlTitle)
    Me.Controls.Add(Me.tlpFoot)
    Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FRM_FK08"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "売上単価計算"
    Me.tlpFoot.ResumeLayout(False)
    Me.pnlTitle.ResumeLayout(False)
    Me.pnl1.ResumeLayout(False)
    Me.grpSelect.ResumeLayout(False)
    CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpCalc.ResumeLayout(False)
    CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tlpFoot As Windows.Forms.TableLayoutPanel
  Friend WithEvents btnOk As Windows.Forms.Button
  Friend WithEvents pnlTitle As Windows.Forms.Panel
  Friend WithEvents pnl1 As Windows.Forms.Panel
  Friend WithEvents grpSelect As Windows.Forms.GroupBox
  Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
  Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
  Friend WithEvents grpCalc As Windows.Forms.GroupBox
  Friend WithEvents btnCancel As Windows.Forms.Button
  Friend WithEvents lblTankaFl As Windows.Forms.Label
  Friend WithEvents Label1 As Windows.Forms.Label
  Friend WithEvents lblTkaKakeRate_Title As Windows.Forms.Label
  Friend WithEvents txtTkaKakeRate As Ctl_GcColorNum
  Friend WithEvents lblTkaKakeRate_Per As Windows.Forms.Label
  Friend WithEvents Label2 As Windows.Forms.Label
  Friend WithEvents lblTnk As Windows.Forms.Label
  Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
  Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
  Friend WithEvents lblTukaCd As Windows.Forms.Label
  Friend WithEvents lblTukaCd_Title As Windows.Forms.Label
End Class
