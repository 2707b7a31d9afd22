<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CollectionPlanForm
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
        Dim DateYearDisplayField2 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateMonthDisplayField1 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim Fields1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim Fields2 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Dim NumberFormatInfo3 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo4 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo5 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo6 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo7 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo8 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo9 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo10 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo11 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo12 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo13 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo14 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo15 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo16 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo17 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo18 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Dim NumberFormatInfo19 As System.Globalization.NumberFormatInfo = New System.Globalization.CultureInfo("ja-JP", False).NumberFormat
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BillingToNameLabel = New System.Windows.Forms.Label()
        Me.BillingCodeToBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BillingFromNameLabel = New System.Windows.Forms.Label()
        Me.BillingCodeFromBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.AfterClosingReceiptCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.txtSiteiYm = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radMarkJisseki = New MiteRio.Ctl_ColorRadio()
        Me.radMarkYotei = New MiteRio.Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BusinessOfficeCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BillingCodeToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BillingCodeFromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AfterClosingReceiptCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiteiYm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.BusinessOfficeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 509)
        Me.pnlFoot.Size = New System.Drawing.Size(807, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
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
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(807, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "担当者別回収予定・実績表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(807, 475)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboNyukinGrpKbn)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.BillingToNameLabel)
        Me.Panel1.Controls.Add(Me.BillingCodeToBox)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.BillingFromNameLabel)
        Me.Panel1.Controls.Add(Me.BillingCodeFromBox)
        Me.Panel1.Controls.Add(Me.lblToksk)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.AfterClosingReceiptCombo)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.txtSiteiYm)
        Me.Panel1.Controls.Add(Me.lblTanRm)
        Me.Panel1.Controls.Add(Me.txtTanCd)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.BusinessOfficeCombo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(803, 176)
        Me.Panel1.TabIndex = 0
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(432, 47)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(111, 19)
        Me.cboNyukinGrpKbn.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(339, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 19)
        Me.Label8.TabIndex = 219
        Me.Label8.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BillingToNameLabel
        '
        Me.BillingToNameLabel.Location = New System.Drawing.Point(563, 91)
        Me.BillingToNameLabel.Name = "BillingToNameLabel"
        Me.BillingToNameLabel.Size = New System.Drawing.Size(147, 19)
        Me.BillingToNameLabel.TabIndex = 215
        Me.BillingToNameLabel.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.BillingToNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BillingCodeToBox
        '
        Me.BillingCodeToBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BillingCodeToBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.BillingCodeToBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BillingCodeToBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BillingCodeToBox.DisabledForeColor = System.Drawing.Color.Black
        Me.BillingCodeToBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.BillingCodeToBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BillingCodeToBox.Format = "Aa9#"
        Me.BillingCodeToBox.HighlightText = True
        Me.BillingCodeToBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.BillingCodeToBox.Location = New System.Drawing.Point(432, 91)
        Me.BillingCodeToBox.MaxLength = 14
        Me.BillingCodeToBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.BillingCodeToBox.Name = "BillingCodeToBox"
        Me.BillingCodeToBox.orgInvalidCdClear = False
        Me.BillingCodeToBox.orgLabelNm1 = Nothing
        Me.BillingCodeToBox.orgLabelNm2 = Nothing
        Me.BillingCodeToBox.orgLabelRm = Me.BillingToNameLabel
        Me.BillingCodeToBox.orgNeedKeyDownSansyo = True
        Me.BillingCodeToBox.orgNeedValidCheck = True
        Me.BillingCodeToBox.orgNeedZaikoYou = False
        Me.BillingCodeToBox.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.BillingCodeToBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.BillingCodeToBox.Size = New System.Drawing.Size(127, 19)
        Me.BillingCodeToBox.TabIndex = 6
        Me.BillingCodeToBox.Text = "XXXXXXXXXXXXXQ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(411, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 213
        Me.Label7.Text = "～"
        '
        'BillingFromNameLabel
        '
        Me.BillingFromNameLabel.Location = New System.Drawing.Point(259, 91)
        Me.BillingFromNameLabel.Name = "BillingFromNameLabel"
        Me.BillingFromNameLabel.Size = New System.Drawing.Size(147, 19)
        Me.BillingFromNameLabel.TabIndex = 212
        Me.BillingFromNameLabel.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.BillingFromNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BillingCodeFromBox
        '
        Me.BillingCodeFromBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BillingCodeFromBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.BillingCodeFromBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BillingCodeFromBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BillingCodeFromBox.DisabledForeColor = System.Drawing.Color.Black
        Me.BillingCodeFromBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.BillingCodeFromBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BillingCodeFromBox.Format = "Aa9#"
        Me.BillingCodeFromBox.HighlightText = True
        Me.BillingCodeFromBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.BillingCodeFromBox.Location = New System.Drawing.Point(130, 91)
        Me.BillingCodeFromBox.MaxLength = 14
        Me.BillingCodeFromBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.BillingCodeFromBox.Name = "BillingCodeFromBox"
        Me.BillingCodeFromBox.orgInvalidCdClear = False
        Me.BillingCodeFromBox.orgLabelNm1 = Nothing
        Me.BillingCodeFromBox.orgLabelNm2 = Nothing
        Me.BillingCodeFromBox.orgLabelRm = Me.BillingFromNameLabel
        Me.BillingCodeFromBox.orgNeedKeyDownSansyo = True
        Me.BillingCodeFromBox.orgNeedValidCheck = True
        Me.BillingCodeFromBox.orgNeedZaikoYou = False
        Me.BillingCodeFromBox.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.BillingCodeFromBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.BillingCodeFromBox.Size = New System.Drawing.Size(127, 19)
        Me.BillingCodeFromBox.TabIndex = 5
        Me.BillingCodeFromBox.Text = "XXXXXXXXXXXXXQ"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(37, 91)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(93, 19)
        Me.lblToksk.TabIndex = 210
        Me.lblToksk.Text = "請求先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(677, 139)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'AfterClosingReceiptCombo
        '
        Me.AfterClosingReceiptCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.AfterClosingReceiptCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.AfterClosingReceiptCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.AfterClosingReceiptCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.AfterClosingReceiptCombo.DropDown.AllowResize = False
        Me.AfterClosingReceiptCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AfterClosingReceiptCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.AfterClosingReceiptCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.AfterClosingReceiptCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.AfterClosingReceiptCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.AfterClosingReceiptCombo.ListHeaderPane.Visible = False
        Me.AfterClosingReceiptCombo.Location = New System.Drawing.Point(148, 114)
        Me.AfterClosingReceiptCombo.Name = "AfterClosingReceiptCombo"
        Me.AfterClosingReceiptCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.AfterClosingReceiptCombo.Size = New System.Drawing.Size(177, 19)
        Me.AfterClosingReceiptCombo.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 19)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "締後入金の範囲"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 143)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'txtSiteiYm
        '
        Me.txtSiteiYm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSiteiYm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiteiYm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiteiYm.DisabledForeColor = System.Drawing.Color.Black
        DateLiteralDisplayField2.Text = "年"
        DateLiteralDisplayField1.Text = "月"
        Me.txtSiteiYm.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField2, DateLiteralDisplayField2, DateMonthDisplayField1, DateLiteralDisplayField1})
        Me.txtSiteiYm.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.SingleMonth
        Me.txtSiteiYm.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {Fields1, Fields2})
        Me.txtSiteiYm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSiteiYm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiteiYm.Location = New System.Drawing.Point(115, 25)
        Me.txtSiteiYm.Name = "txtSiteiYm"
        Me.txtSiteiYm.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtSiteiYm.orgMaxValue = "9999/12/31"
        Me.txtSiteiYm.orgMinValue = "0001/01/01"
        Me.txtSiteiYm.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtSiteiYm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtSiteiYm, Me.txtSiteiYm, Me.txtSiteiYm}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtSiteiYm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtSiteiYm.Size = New System.Drawing.Size(99, 19)
        Me.txtSiteiYm.Spin.AllowSpin = False
        Me.txtSiteiYm.TabIndex = 0
        Me.txtSiteiYm.Value = New Date(2012, 8, 1, 10, 14, 14, 0)
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(209, 72)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 54
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(148, 69)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 4
        Me.txtTanCd.Text = "1234"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radMarkJisseki)
        Me.Panel2.Controls.Add(Me.radMarkYotei)
        Me.Panel2.Location = New System.Drawing.Point(432, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(187, 19)
        Me.Panel2.TabIndex = 1
        '
        'radMarkJisseki
        '
        Me.radMarkJisseki.AutoSize = True
        Me.radMarkJisseki.Location = New System.Drawing.Point(103, 1)
        Me.radMarkJisseki.Name = "radMarkJisseki"
        Me.radMarkJisseki.Size = New System.Drawing.Size(67, 17)
        Me.radMarkJisseki.TabIndex = 2
        Me.radMarkJisseki.TabStop = True
        Me.radMarkJisseki.Text = "実績表"
        Me.radMarkJisseki.UseVisualStyleBackColor = True
        '
        'radMarkYotei
        '
        Me.radMarkYotei.AutoSize = True
        Me.radMarkYotei.Location = New System.Drawing.Point(16, 1)
        Me.radMarkYotei.Name = "radMarkYotei"
        Me.radMarkYotei.Size = New System.Drawing.Size(67, 17)
        Me.radMarkYotei.TabIndex = 1
        Me.radMarkYotei.TabStop = True
        Me.radMarkYotei.Text = "予定表"
        Me.radMarkYotei.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(339, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 19)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "予定/実績"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessOfficeCombo
        '
        Me.BusinessOfficeCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BusinessOfficeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessOfficeCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BusinessOfficeCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.BusinessOfficeCombo.DropDown.AllowResize = False
        Me.BusinessOfficeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessOfficeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessOfficeCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.BusinessOfficeCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BusinessOfficeCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.BusinessOfficeCombo.ListHeaderPane.Visible = False
        Me.BusinessOfficeCombo.Location = New System.Drawing.Point(148, 47)
        Me.BusinessOfficeCombo.Name = "BusinessOfficeCombo"
        Me.BusinessOfficeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessOfficeCombo.Size = New System.Drawing.Size(95, 19)
        Me.BusinessOfficeCombo.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(37, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 19)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "請求先の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "請求先の担当者"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "対象年月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet2, Row 0, Column 0, XXXXQXXXXQXXX"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.spdMain.Location = New System.Drawing.Point(0, 176)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2})
        Me.spdMain.Size = New System.Drawing.Size(803, 295)
        Me.spdMain.TabIndex = 1
        Me.spdMain.ActiveSheetIndex = 1
        Me.spdMain.SetViewportLeftColumn(0, 0, 3)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        Me.spdMain.SetViewportLeftColumn(1, 0, 2)
        Me.spdMain.SetActiveViewport(1, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 13
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        NumberFormatInfo3.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 4).ParseFormatInfo = NumberFormatInfo3
        Me.spdMain_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = CType(99999999999, Long)
        NumberFormatInfo4.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatInfo = NumberFormatInfo4
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = CType(99999999999, Long)
        NumberFormatInfo5.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatInfo = NumberFormatInfo5
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = CType(99999999999, Long)
        NumberFormatInfo6.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatInfo = NumberFormatInfo6
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = CType(99999999999, Long)
        NumberFormatInfo7.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatInfo = NumberFormatInfo7
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = CType(99999999999, Long)
        NumberFormatInfo8.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatInfo = NumberFormatInfo8
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = CType(99999999999, Long)
        NumberFormatInfo9.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatInfo = NumberFormatInfo9
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = CType(99999999999, Long)
        NumberFormatInfo10.NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatInfo = NumberFormatInfo10
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "回収予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "請求先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "請求先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "請求締日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "前回請求額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "締後入金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "対象外売上額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "現金"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "振込"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "手形"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "その他"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "回収予定手形期日"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 37.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "回収予定日"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "請求先コード"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "請求先略名"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "請求締日"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "前回請求額"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "締後入金額"
        Me.spdMain_Sheet1.Columns.Get(5).Locked = False
        Me.spdMain_Sheet1.Columns.Get(5).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "対象外売上額"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "現金"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 103.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "振込"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "手形"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "その他"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "回収予定手形期日"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 80.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FrozenColumnCount = 3
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Sheet2"
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet2.ColumnCount = 12
        Me.spdMain_Sheet2.RowCount = 1
        Me.spdMain_Sheet2.Cells.Get(0, 0).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet2.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "9999/99/99"
        NumberFormatInfo11.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 3).ParseFormatInfo = NumberFormatInfo11
        Me.spdMain_Sheet2.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 3).Value = CType(99999999999, Long)
        NumberFormatInfo12.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 4).ParseFormatInfo = NumberFormatInfo12
        Me.spdMain_Sheet2.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 4).Value = CType(99999999999, Long)
        NumberFormatInfo13.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 5).ParseFormatInfo = NumberFormatInfo13
        Me.spdMain_Sheet2.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = CType(99999999999, Long)
        NumberFormatInfo14.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 6).ParseFormatInfo = NumberFormatInfo14
        Me.spdMain_Sheet2.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 6).Value = CType(99999999999, Long)
        NumberFormatInfo15.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 7).ParseFormatInfo = NumberFormatInfo15
        Me.spdMain_Sheet2.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = CType(99999999999, Long)
        NumberFormatInfo16.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 8).ParseFormatInfo = NumberFormatInfo16
        Me.spdMain_Sheet2.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 8).Value = CType(99999999999, Long)
        NumberFormatInfo17.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 9).ParseFormatInfo = NumberFormatInfo17
        Me.spdMain_Sheet2.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 9).Value = CType(99999999999, Long)
        NumberFormatInfo18.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 10).ParseFormatInfo = NumberFormatInfo18
        Me.spdMain_Sheet2.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 10).Value = CType(99999999999, Long)
        NumberFormatInfo19.NumberDecimalDigits = 0
        Me.spdMain_Sheet2.Cells.Get(0, 11).ParseFormatInfo = NumberFormatInfo19
        Me.spdMain_Sheet2.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 11).Value = 999
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "請求先コード"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "請求先略名"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "回収日"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "回収予定額"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "現金"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "小切手"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "振込"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "手形"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "その他"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "回収実績"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "回収残"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "回収率"
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Columns.Get(0).Label = "請求先コード"
        Me.spdMain_Sheet2.Columns.Get(0).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(1).Label = "請求先略名"
        Me.spdMain_Sheet2.Columns.Get(1).Width = 155.0!
        Me.spdMain_Sheet2.Columns.Get(2).Label = "回収日"
        Me.spdMain_Sheet2.Columns.Get(2).Width = 79.0!
        Me.spdMain_Sheet2.Columns.Get(3).Label = "回収予定額"
        Me.spdMain_Sheet2.Columns.Get(3).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(4).Label = "現金"
        Me.spdMain_Sheet2.Columns.Get(4).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "小切手"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(6).Label = "振込"
        Me.spdMain_Sheet2.Columns.Get(6).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "手形"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(8).Label = "その他"
        Me.spdMain_Sheet2.Columns.Get(8).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(9).Label = "回収実績"
        Me.spdMain_Sheet2.Columns.Get(9).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(10).Label = "回収残"
        Me.spdMain_Sheet2.Columns.Get(10).Width = 105.0!
        Me.spdMain_Sheet2.Columns.Get(11).Label = "回収率"
        Me.spdMain_Sheet2.Columns.Get(11).Width = 105.0!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FrozenColumnCount = 2
        Me.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'CollectionPlanForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(807, 551)
        Me.Name = "CollectionPlanForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BillingCodeToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BillingCodeFromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AfterClosingReceiptCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiteiYm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.BusinessOfficeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.Protect = True
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents BusinessOfficeCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSiteiYm As MiteRio.Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radMarkJisseki As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMarkYotei As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents AfterClosingReceiptCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents BillingToNameLabel As System.Windows.Forms.Label
    Friend WithEvents BillingCodeToBox As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BillingFromNameLabel As System.Windows.Forms.Label
    Friend WithEvents BillingCodeFromBox As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents cboNyukinGrpKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
