<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU07_001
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
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:リテラル文字列はローカライズ可能である必要があります", MessageId:="lbDenYmd.Text")>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU07_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.lblOutCondition = New System.Windows.Forms.Label()
        Me.lblTotalItem = New System.Windows.Forms.Label()
        Me.cboTotalItem06 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTotalItem05 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTotalItem04 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTotalItem03 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTotalItem02 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTotalItem01 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtDenYmd_T = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmd_F = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.lbDenYmd = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblDenJigyo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.cboTotalItem06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTotalItem05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTotalItem04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTotalItem03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTotalItem02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTotalItem01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 431)
        Me.pnlFoot.Size = New System.Drawing.Size(789, 42)
        Me.pnlFoot.TabIndex = 14
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 16
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 15
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(789, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "日計表"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Location = New System.Drawing.Point(0, 46)
        Me.pnl1.Size = New System.Drawing.Size(835, 379)
        Me.pnl1.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(701, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(88, 13)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.cboJigyou)
        Me.pnlHeader.Controls.Add(Me.lblDenJigyo)
        Me.pnlHeader.Controls.Add(Me.chkPreview)
        Me.pnlHeader.Controls.Add(Me.lblOutCondition)
        Me.pnlHeader.Controls.Add(Me.lblTotalItem)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem06)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem05)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem04)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem03)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem02)
        Me.pnlHeader.Controls.Add(Me.cboTotalItem01)
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_T)
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_F)
        Me.pnlHeader.Controls.Add(Me.lblNoUsed01)
        Me.pnlHeader.Controls.Add(Me.lbDenYmd)
        Me.pnlHeader.Controls.Add(Me.btnSyosai)
        Me.pnlHeader.Controls.Add(Me.btnSearch)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(833, 114)
        Me.pnlHeader.TabIndex = 0
        '
        'chkPreview
        '
        Me.chkPreview.Location = New System.Drawing.Point(20, 78)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 19)
        Me.chkPreview.TabIndex = 10
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'lblOutCondition
        '
        Me.lblOutCondition.AutoSize = True
        Me.lblOutCondition.Location = New System.Drawing.Point(12, 7)
        Me.lblOutCondition.Name = "lblOutCondition"
        Me.lblOutCondition.Size = New System.Drawing.Size(63, 13)
        Me.lblOutCondition.TabIndex = 85
        Me.lblOutCondition.Text = "出力条件"
        '
        'lblTotalItem
        '
        Me.lblTotalItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTotalItem.ForeColor = System.Drawing.Color.Black
        Me.lblTotalItem.Location = New System.Drawing.Point(19, 52)
        Me.lblTotalItem.Name = "lblTotalItem"
        Me.lblTotalItem.Size = New System.Drawing.Size(69, 20)
        Me.lblTotalItem.TabIndex = 0
        Me.lblTotalItem.Text = "集計項目"
        Me.lblTotalItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTotalItem06
        '
        Me.cboTotalItem06.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem06.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem06.DropDown.AllowResize = False
        Me.cboTotalItem06.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem06.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem06.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem06.ListHeaderPane.Visible = False
        Me.cboTotalItem06.Location = New System.Drawing.Point(558, 52)
        Me.cboTotalItem06.Name = "cboTotalItem06"
        Me.cboTotalItem06.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTotalItem06.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem06.TabIndex = 9
        '
        'cboTotalItem05
        '
        Me.cboTotalItem05.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem05.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem05.DropDown.AllowResize = False
        Me.cboTotalItem05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem05.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem05.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem05.ListHeaderPane.Visible = False
        Me.cboTotalItem05.Location = New System.Drawing.Point(464, 52)
        Me.cboTotalItem05.Name = "cboTotalItem05"
        Me.cboTotalItem05.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTotalItem05.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem05.TabIndex = 8
        '
        'cboTotalItem04
        '
        Me.cboTotalItem04.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem04.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem04.DropDown.AllowResize = False
        Me.cboTotalItem04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem04.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem04.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem04.ListHeaderPane.Visible = False
        Me.cboTotalItem04.Location = New System.Drawing.Point(370, 52)
        Me.cboTotalItem04.Name = "cboTotalItem04"
        Me.cboTotalItem04.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTotalItem04.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem04.TabIndex = 7
        '
        'cboTotalItem03
        '
        Me.cboTotalItem03.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem03.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem03.DropDown.AllowResize = False
        Me.cboTotalItem03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem03.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem03.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem03.ListHeaderPane.Visible = False
        Me.cboTotalItem03.Location = New System.Drawing.Point(276, 52)
        Me.cboTotalItem03.Name = "cboTotalItem03"
        Me.cboTotalItem03.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTotalItem03.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem03.TabIndex = 6
        '
        'cboTotalItem02
        '
        Me.cboTotalItem02.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem02.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem02.DropDown.AllowResize = False
        Me.cboTotalItem02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem02.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem02.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem02.ListHeaderPane.Visible = False
        Me.cboTotalItem02.Location = New System.Drawing.Point(182, 52)
        Me.cboTotalItem02.Name = "cboTotalItem02"
        Me.cboTotalItem02.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTotalItem02.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem02.TabIndex = 5
        '
        'cboTotalItem01
        '
        Me.cboTotalItem01.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTotalItem01.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTotalItem01.DropDown.AllowResize = False
        Me.cboTotalItem01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTotalItem01.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTotalItem01.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTotalItem01.ListGridLines.VerticalLines = New GrapeCity.Win.Editors.Line(GrapeCity.Win.Editors.LineStyle.None, System.Drawing.SystemColors.ControlDark)
        Me.cboTotalItem01.ListHeaderPane.Visible = False
        Me.cboTotalItem01.Location = New System.Drawing.Point(88, 52)
        Me.cboTotalItem01.Name = "cboTotalItem01"
        Me.cboTotalItem01.Padding = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.cboTotalItem01.Size = New System.Drawing.Size(90, 19)
        Me.cboTotalItem01.TabIndex = 4
        '
        'txtDenYmd_T
        '
        Me.txtDenYmd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_T.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmd_T.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_T.Location = New System.Drawing.Point(210, 28)
        Me.txtDenYmd_T.Name = "txtDenYmd_T"
        Me.txtDenYmd_T.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.WarningAndCancel
        Me.txtDenYmd_T.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_T.orgMinValue = "0001/01/01"
        Me.txtDenYmd_T.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_T.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmd_T.TabIndex = 2
        Me.txtDenYmd_T.Value = New Date(2010, 6, 30, 11, 56, 40, 0)
        '
        'txtDenYmd_F
        '
        Me.txtDenYmd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDenYmd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_F.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmd_F.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_F.Location = New System.Drawing.Point(88, 28)
        Me.txtDenYmd_F.Name = "txtDenYmd_F"
        Me.txtDenYmd_F.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.WarningAndCancel
        Me.txtDenYmd_F.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_F.orgMinValue = "0001/01/01"
        Me.txtDenYmd_F.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_F.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmd_F.TabIndex = 1
        Me.txtDenYmd_F.Value = New Date(2010, 6, 30, 11, 56, 41, 0)
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(187, 32)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed01.TabIndex = 0
        Me.lblNoUsed01.Text = "～"
        '
        'lbDenYmd
        '
        Me.lbDenYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lbDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lbDenYmd.Location = New System.Drawing.Point(19, 28)
        Me.lbDenYmd.Name = "lbDenYmd"
        Me.lbDenYmd.Size = New System.Drawing.Size(69, 20)
        Me.lbDenYmd.TabIndex = 0
        Me.lbDenYmd.Text = "伝票日付"
        Me.lbDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(678, 83)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 12
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(578, 83)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0, "
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(0, 114)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(833, 263)
        Me.spdBody.TabIndex = 13
        Me.spdBody.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 8
        Me.spdBody_Sheet1.RowCount = 10
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "Z9/Z9"
        Me.spdBody_Sheet1.Cells.Get(0, 1).Value = "Ｋ"
        Me.spdBody_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = -99999999999
        Me.spdBody_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 3).Value = -99999999999
        Me.spdBody_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 4).Value = -99999999999
        Me.spdBody_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 5).Value = -99999999999
        Me.spdBody_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 6).Value = -99999999999
        Me.spdBody_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdBody_Sheet1.Cells.Get(0, 7).Value = -99999999999
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "月日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "曜日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdBody_Sheet1.Columns.Get(0).CellType = CellType1
        Me.spdBody_Sheet1.Columns.Get(0).Label = "月日"
        Me.spdBody_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(0).Width = 45.0!
        Me.spdBody_Sheet1.Columns.Get(1).CellType = CellType2
        Me.spdBody_Sheet1.Columns.Get(1).Label = "曜日"
        Me.spdBody_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(1).Width = 45.0!
        Me.spdBody_Sheet1.Columns.Get(2).CellType = CellType3
        Me.spdBody_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(2).Width = 120.0!
        Me.spdBody_Sheet1.Columns.Get(3).CellType = CellType4
        Me.spdBody_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(3).Width = 120.0!
        Me.spdBody_Sheet1.Columns.Get(4).CellType = CellType5
        Me.spdBody_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(4).Width = 120.0!
        Me.spdBody_Sheet1.Columns.Get(5).CellType = CellType6
        Me.spdBody_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(5).Width = 120.0!
        Me.spdBody_Sheet1.Columns.Get(6).CellType = CellType7
        Me.spdBody_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(6).Width = 120.0!
        Me.spdBody_Sheet1.Columns.Get(7).CellType = CellType8
        Me.spdBody_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(7).Width = 120.0!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.FrozenTrailingRowCount = 1
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(463, 29)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(95, 19)
        Me.cboJigyou.TabIndex = 3
        '
        'lblDenJigyo
        '
        Me.lblDenJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblDenJigyo.Location = New System.Drawing.Point(367, 29)
        Me.lblDenJigyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenJigyo.Name = "lblDenJigyo"
        Me.lblDenJigyo.Size = New System.Drawing.Size(96, 19)
        Me.lblDenJigyo.TabIndex = 87
        Me.lblDenJigyo.Text = "伝票の事業所"
        Me.lblDenJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_LU07_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(789, 473)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_LU07_001"
        Me.Text = "日計表　FRM_LU07_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.cboTotalItem06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTotalItem05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTotalItem04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTotalItem03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTotalItem02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTotalItem01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents txtDenYmd_T As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtDenYmd_F As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents lbDenYmd As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cboTotalItem01 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTotalItem06 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTotalItem05 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTotalItem04 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTotalItem03 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTotalItem02 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblTotalItem As System.Windows.Forms.Label
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblOutCondition As System.Windows.Forms.Label
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label
End Class
