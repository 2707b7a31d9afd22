<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateConversionForm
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
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spdKijitu = New FarPoint.Win.Spread.FpSpread()
        Me.spdKijitu_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DateKijitu = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.txtKijitu = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Input.Interop.Ime()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        CType(Me.spdKijitu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdKijitu_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DateKijitu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKijitu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 337)
        Me.pnlFoot.Size = New System.Drawing.Size(460, 52)
        '
        'btnF5
        '
        Me.btnF5.Location = New System.Drawing.Point(136, 12)
        '
        'btnF6
        '
        Me.btnF6.Location = New System.Drawing.Point(240, 12)
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(338, 12)
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Location = New System.Drawing.Point(4, 14)
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Location = New System.Drawing.Point(4, 14)
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Location = New System.Drawing.Point(4, 14)
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Location = New System.Drawing.Point(4, 14)
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Location = New System.Drawing.Point(4, 14)
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(460, 34)
        Me.pnlTitle.Visible = False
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
        Me.lblFrmTitle.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Size = New System.Drawing.Size(924, 129)
        Me.pnl1.Visible = False
        '
        'spdKijitu
        '
        Me.spdKijitu.AccessibleDescription = "spdKijitu, Bnr, Row 0, Column 0, "
        Me.spdKijitu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spdKijitu.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdKijitu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdKijitu.Location = New System.Drawing.Point(6, 45)
        Me.spdKijitu.Name = "spdKijitu"
        NamedStyle1.CellType = CheckBoxCellType5
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = CheckBoxCellType5
        NamedStyle2.CellType = TextCellType9
        NamedStyle2.Locked = True
        NamedStyle2.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle2.Renderer = TextCellType9
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdKijitu.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdKijitu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdKijitu.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdKijitu.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdKijitu_Bnr})
        Me.spdKijitu.Size = New System.Drawing.Size(437, 262)
        Me.spdKijitu.TabIndex = 7
        Me.spdKijitu.TabStop = False
        '
        'spdKijitu_Bnr
        '
        Me.spdKijitu_Bnr.Reset()
        Me.spdKijitu_Bnr.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdKijitu_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdKijitu_Bnr.ColumnCount = 4
        Me.spdKijitu_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdKijitu_Bnr.Cells.Get(0, 1).CellType = CheckBoxCellType6
        Me.spdKijitu_Bnr.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdKijitu_Bnr.Cells.Get(0, 1).Locked = False
        Me.spdKijitu_Bnr.Cells.Get(0, 1).TabStop = False
        Me.spdKijitu_Bnr.Cells.Get(0, 1).Value = False
        Me.spdKijitu_Bnr.Cells.Get(0, 2).Value = "yyyy/MM/dd"
        Me.spdKijitu_Bnr.Cells.Get(0, 3).Value = "yyyy/MM/dd"
        Me.spdKijitu_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdKijitu_Bnr.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKijitu_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdKijitu_Bnr.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdKijitu_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "更新フラグ"
        Me.spdKijitu_Bnr.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdKijitu_Bnr.ColumnHeader.Cells.Get(0, 2).Value = "入金伝票の手形期日"
        Me.spdKijitu_Bnr.ColumnHeader.Cells.Get(0, 3).Value = "変換後の手形期日"
        Me.spdKijitu_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdKijitu_Bnr.Columns.Get(0).CellType = TextCellType10
        Me.spdKijitu_Bnr.Columns.Get(0).Label = "更新フラグ"
        Me.spdKijitu_Bnr.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdKijitu_Bnr.Columns.Get(1).Label = "削除"
        Me.spdKijitu_Bnr.Columns.Get(1).TabStop = False
        Me.spdKijitu_Bnr.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdKijitu_Bnr.Columns.Get(1).Width = 37.0!
        Me.spdKijitu_Bnr.Columns.Get(2).CellType = TextCellType11
        Me.spdKijitu_Bnr.Columns.Get(2).Label = "入金伝票の手形期日"
        Me.spdKijitu_Bnr.Columns.Get(2).Width = 151.0!
        Me.spdKijitu_Bnr.Columns.Get(3).CellType = TextCellType12
        Me.spdKijitu_Bnr.Columns.Get(3).Label = "変換後の手形期日"
        Me.spdKijitu_Bnr.Columns.Get(3).TabStop = False
        Me.spdKijitu_Bnr.Columns.Get(3).Width = 141.0!
        Me.spdKijitu_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdKijitu_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKijitu_Bnr.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKijitu_Bnr.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdKijitu_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spdKijitu_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdKijitu_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdKijitu_Bnr.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdKijitu_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdKijitu_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdKijitu_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Panel1.Controls.Add(Me.DateKijitu)
        Me.Panel1.Controls.Add(Me.Ani_ProgressRev1)
        Me.Panel1.Controls.Add(Me.txtKijitu)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.spdKijitu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 310)
        Me.Panel1.TabIndex = 8
        '
        'DateKijitu
        '
        Me.DateKijitu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.DateKijitu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DateKijitu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.DateKijitu.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.DateKijitu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DateKijitu.Location = New System.Drawing.Point(166, 148)
        Me.DateKijitu.Name = "DateKijitu"
        Me.DateKijitu.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.DateKijitu.orgMaxValue = "9999/12/31"
        Me.DateKijitu.orgMinValue = "0001/01/01"
        Me.DateKijitu.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.DateKijitu, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.DateKijitu}, New String() {"SwitchDropDown"}))
        Me.DateKijitu.Size = New System.Drawing.Size(150, 21)
        Me.DateKijitu.Spin.SpinOnKeys = False
        Me.DateKijitu.TabIndex = 90
        Me.DateKijitu.Value = New Date(2010, 6, 25, 17, 44, 0, 0)
        Me.DateKijitu.Visible = False
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(326, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(117, 16)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 88
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtKijitu
        '
        Me.txtKijitu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKijitu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtKijitu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKijitu.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKijitu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKijitu.Format = "9"
        Me.txtKijitu.HighlightText = True
        Me.txtKijitu.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKijitu.Location = New System.Drawing.Point(71, 149)
        Me.txtKijitu.MaxLength = 10
        Me.txtKijitu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKijitu.Name = "txtKijitu"
        Me.txtKijitu.Size = New System.Drawing.Size(87, 16)
        Me.txtKijitu.TabIndex = 87
        Me.txtKijitu.Text = "9999"
        Me.txtKijitu.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(441, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "受取手形期日を変換する場合は、変換後の手形期日を登録して下さい"
        '
        'ImeComp
        '
        '
        'DateConversionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 389)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Name = "FRM_LU52_002"
        Me.Text = "期日変換登録"
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.spdKijitu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdKijitu_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spdKijitu_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spdKijitu_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdKijitu_Bnr.SheetCornerStyle.Locked = False
        Me.spdKijitu_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spdKijitu_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spdKijitu_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spdKijitu_Bnr.DefaultStyle.Locked = False
        Me.spdKijitu_Bnr.Protect = True
        CType(Me.spdKijitu_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DateKijitu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKijitu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spdKijitu As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdKijitu_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Input.Interop.Ime
    Friend WithEvents txtKijitu As Ctl_GcColorText
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents DateKijitu As Ctl_GcColorDate
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
