<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D31_005
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListHeader1 As GrapeCity.Win.Editors.ListHeader = New GrapeCity.Win.Editors.ListHeader()
        Dim ItemTemplate1 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim ItemTemplate2 As GrapeCity.Win.Editors.ItemTemplate = New GrapeCity.Win.Editors.ItemTemplate()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D31_005))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboEditor_SeibiTnkM = New Ctl_GcColorCombo(Me.components)
        Me.txtEditorNum = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.grpSpd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.txtEditorStr_Cd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.tlpFoot.SuspendLayout()
        CType(Me.cboEditor_SeibiTnkM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSpd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 163)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(617, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(372, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(496, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboEditor_SeibiTnkM
        '
        Me.cboEditor_SeibiTnkM.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.WhenMultiline
        Me.cboEditor_SeibiTnkM.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_SeibiTnkM.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_SeibiTnkM.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboEditor_SeibiTnkM.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_SeibiTnkM.DropDown.AllowResize = False
        Me.cboEditor_SeibiTnkM.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_SeibiTnkM.HighlightText = True
        Me.cboEditor_SeibiTnkM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_SeibiTnkM.ListDefaultColumn.AutoWidth = True
        ListHeader1.AllowResize = False
        ListHeader1.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(115, Byte), Integer))
        ListHeader1.Text = "Column"
        Me.cboEditor_SeibiTnkM.ListDefaultColumn.Header = ListHeader1
        Me.cboEditor_SeibiTnkM.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_SeibiTnkM.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_SeibiTnkM.ListGridLines.HorizontalLines = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.None, System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboEditor_SeibiTnkM.ListGridLines.VerticalLines = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.None, System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(102, Byte), Integer)))
        Me.cboEditor_SeibiTnkM.ListHeaderPane.BackColor = System.Drawing.Color.Gainsboro
        Me.cboEditor_SeibiTnkM.ListHeaderPane.Visible = False
        ItemTemplate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(201, Byte), Integer))
        ItemTemplate2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboEditor_SeibiTnkM.ListItemTemplates.Add(ItemTemplate1)
        Me.cboEditor_SeibiTnkM.ListItemTemplates.Add(ItemTemplate2)
        Me.cboEditor_SeibiTnkM.ListSelectedItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(159, Byte), Integer), CType(CType(201, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.cboEditor_SeibiTnkM.Location = New System.Drawing.Point(61, 56)
        Me.cboEditor_SeibiTnkM.Name = "cboEditor_SeibiTnkM"
        Me.cboEditor_SeibiTnkM.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_SeibiTnkM.Size = New System.Drawing.Size(300, 19)
        Me.cboEditor_SeibiTnkM.Spin.AllowSpin = False
        Me.cboEditor_SeibiTnkM.Spin.SpinOnKeys = False
        Me.cboEditor_SeibiTnkM.Spin.Wrap = False
        Me.cboEditor_SeibiTnkM.TabIndex = 105
        Me.cboEditor_SeibiTnkM.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.cboEditor_SeibiTnkM.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.WhenMultiline
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(216, 81)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.None
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 103
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.WhenMultiline
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Allow
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(61, 81)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(149, 19)
        Me.txtEditorStr_Nm.TabIndex = 102
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫ"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(611, 144)
        Me.spd1.TabIndex = 100
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 5)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.spd1_Main.ColumnCount = 6
        Me.spd1_Main.RowCount = 46
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 1).Value = "99"
        Me.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 2).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 3).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 4).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 5).Value = "'-,---,--9.---9"
        Me.spd1_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "税率"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "(買掛)税抜金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "(買掛)税額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "(未払)税抜金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "(未払)税額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "税区分"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 69.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(1).Label = "税率"
        Me.spd1_Main.Columns.Get(1).Width = 46.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(2).Label = "(買掛)税抜金額"
        Me.spd1_Main.Columns.Get(2).Width = 111.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(3).Label = "(買掛)税額"
        Me.spd1_Main.Columns.Get(3).Width = 111.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(4).Label = "(未払)税抜金額"
        Me.spd1_Main.Columns.Get(4).Width = 111.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(5).Label = "(未払)税額"
        Me.spd1_Main.Columns.Get(5).Width = 111.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 5
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'GcShortcut1
        '
        '
        'bgwKick_NoWait
        '
        '
        'grpSpd
        '
        Me.grpSpd.Controls.Add(Me.pnlBd_Spd)
        Me.grpSpd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSpd.Location = New System.Drawing.Point(0, 0)
        Me.grpSpd.Name = "grpSpd"
        Me.grpSpd.Size = New System.Drawing.Size(617, 163)
        Me.grpSpd.TabIndex = 1
        Me.grpSpd.TabStop = False
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_SeibiTnkM)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(611, 144)
        Me.pnlBd_Spd.TabIndex = 106
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.WhenMultiline
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Allow
        Me.txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtEditorStr_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(47, 66)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 104
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'FRM_D31_005
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(617, 197)
        Me.Controls.Add(Me.grpSpd)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D31_005"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "仕入入力－伝票税額設定"
        Me.tlpFoot.ResumeLayout(False)
        CType(Me.cboEditor_SeibiTnkM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.grpSpd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboEditor_SeibiTnkM As Ctl_GcColorCombo
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents grpSpd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Spd As Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
End Class
