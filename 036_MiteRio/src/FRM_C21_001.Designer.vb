<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_C21_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C21_001))
        Dim DateTimeCellType3 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranNengo = New MiteRio.Ctl_GcColorText()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.components = New System.ComponentModel.Container()
        Me.cmnuShortList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.txtDummy = New MiteRio.Ctl_GcColorText()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNengo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 281)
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
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.txtItiranDate)
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.txtItiranNengo)
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 220)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(0, 127)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle1.CellType = CheckBoxCellType2
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle1.Renderer = CheckBoxCellType2
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.Locked = True
        NamedStyle2.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(748, 86)
        Me.spdMaster.TabIndex = 6
        Me.spdMaster.SetViewportLeftColumn(0, 0, 7)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 17
        Me.spdMaster_Sheet1.RowCount = 2
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType4
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.IFormatProvider)
        CType(CType(Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo), System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType3.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType3.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType3.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateWithTime
        DateTimeCellType3.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType3.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).CellType = DateTimeCellType3
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "年号"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "開始日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "終了日"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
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
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "年号"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "開始日"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 100.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "終了日"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 100.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 65.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FrozenColumnCount = 7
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
        'txtItiranNengo
        '
        Me.txtItiranNengo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNengo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNengo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNengo.DropDown.AllowDrop = False
        Me.txtItiranNengo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranNengo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNengo.HighlightText = True
        Me.txtItiranNengo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNengo.Location = New System.Drawing.Point(217, 33)
        Me.txtItiranNengo.MaxLength = 20
        Me.txtItiranNengo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNengo.Name = "txtItiranNengo"
        Me.txtItiranNengo.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranNengo.TabIndex = 3
        Me.txtItiranNengo.Text = "平成"
        Me.txtItiranNengo.Visible = False
        '
        'bgWorkerKousin
        '
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 254)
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
        'bgWorkerHyoji
        '
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(324, 33)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(91, 18)
        Me.txtDummy.TabIndex = 5
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDate.Location = New System.Drawing.Point(217, 5)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ReplaceNearestValue
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtItiranDate.Size = New System.Drawing.Size(96, 22)
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.TabIndex = 7
        Me.txtItiranDate.Value = New Date(2014, 2, 14, 14, 48, 29, 0)
        '
        'FRM_C21_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 323)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "FRM_C21_001"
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
        CType(Me.txtItiranNengo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents spdJigyou As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNengo As Ctl_GcColorText
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents cmnuShortList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtItiranDate As MiteRio.Ctl_GcColorDate
End Class
