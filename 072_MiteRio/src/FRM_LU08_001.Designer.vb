<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU08_001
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
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType8 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType9 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType10 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType11 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType12 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType13 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType14 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType15 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.txtDenYmd_T = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmd_F = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblJyuNo_Between = New System.Windows.Forms.Label()
        Me.lblTokskRm_T = New System.Windows.Forms.Label()
        Me.txtTokskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm_F = New System.Windows.Forms.Label()
        Me.txtTokskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDetail = New System.Windows.Forms.Panel()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Bnr = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetail.SuspendLayout()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Bnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 9
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 10
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 16
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 11
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 15
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 12
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 14
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 13
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売上入金日計表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnlDetail)
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_T)
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_F)
        Me.pnlHeader.Controls.Add(Me.lblJyuNo_Between)
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_T)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_To)
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_F)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_Fr)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.chkPreview)
        Me.pnlHeader.Controls.Add(Me.btnSyosai)
        Me.pnlHeader.Controls.Add(Me.btnSearch)
        Me.pnlHeader.Controls.Add(Me.Label3)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.Label1)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(788, 113)
        Me.pnlHeader.TabIndex = 0
        '
        'txtDenYmd_T
        '
        Me.txtDenYmd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_T.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.UltraFlat
        Me.txtDenYmd_T.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_T.Location = New System.Drawing.Point(251, 27)
        Me.txtDenYmd_T.Name = "txtDenYmd_T"
        Me.txtDenYmd_T.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepCurrentValue
        Me.txtDenYmd_T.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_T.orgMinValue = "0001/01/01"
        Me.txtDenYmd_T.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_T.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmd_T.TabIndex = 1
        Me.txtDenYmd_T.Value = New Date(2010, 7, 8, 18, 26, 20, 0)
        '
        'txtDenYmd_F
        '
        Me.txtDenYmd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_F.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.UltraFlat
        Me.txtDenYmd_F.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_F.Location = New System.Drawing.Point(119, 27)
        Me.txtDenYmd_F.Name = "txtDenYmd_F"
        Me.txtDenYmd_F.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.KeepCurrentValue
        Me.txtDenYmd_F.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_F.orgMinValue = "0001/01/01"
        Me.txtDenYmd_F.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_F.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmd_F.TabIndex = 0
        Me.txtDenYmd_F.Value = New Date(2010, 7, 8, 18, 26, 21, 0)
        '
        'lblJyuNo_Between
        '
        Me.lblJyuNo_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblJyuNo_Between.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Between.Location = New System.Drawing.Point(397, 52)
        Me.lblJyuNo_Between.Name = "lblJyuNo_Between"
        Me.lblJyuNo_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblJyuNo_Between.TabIndex = 19
        Me.lblJyuNo_Between.Text = "～"
        Me.lblJyuNo_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm_T
        '
        Me.lblTokskRm_T.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_T.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_T.Location = New System.Drawing.Point(548, 52)
        Me.lblTokskRm_T.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_T.Name = "lblTokskRm_T"
        Me.lblTokskRm_T.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_T.TabIndex = 21
        Me.lblTokskRm_T.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_To
        '
        Me.txtTokskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.UltraFlat
        Me.txtTokskCd_To.Format = "Aa9#"
        Me.txtTokskCd_To.HighlightText = True
        Me.txtTokskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_To.Location = New System.Drawing.Point(423, 52)
        Me.txtTokskCd_To.MaxLength = 14
        Me.txtTokskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_To.Name = "txtTokskCd_To"
        Me.txtTokskCd_To.orgInvalidCdClear = True
        Me.txtTokskCd_To.orgLabelNm1 = Nothing
        Me.txtTokskCd_To.orgLabelNm2 = Nothing
        Me.txtTokskCd_To.orgLabelRm = Me.lblTokskRm_T
        Me.txtTokskCd_To.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_To.orgNeedValidCheck = True
        Me.txtTokskCd_To.orgNeedZaikoYou = False
        Me.txtTokskCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_To.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_To.TabIndex = 3
        Me.txtTokskCd_To.Text = "XXXXQXXXXQXXXX"
        '
        'lblTokskRm_F
        '
        Me.lblTokskRm_F.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_F.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_F.Location = New System.Drawing.Point(244, 52)
        Me.lblTokskRm_F.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_F.Name = "lblTokskRm_F"
        Me.lblTokskRm_F.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_F.TabIndex = 18
        Me.lblTokskRm_F.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_Fr
        '
        Me.txtTokskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.UltraFlat
        Me.txtTokskCd_Fr.Format = "Aa9#"
        Me.txtTokskCd_Fr.HighlightText = True
        Me.txtTokskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_Fr.Location = New System.Drawing.Point(119, 52)
        Me.txtTokskCd_Fr.MaxLength = 14
        Me.txtTokskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_Fr.Name = "txtTokskCd_Fr"
        Me.txtTokskCd_Fr.orgInvalidCdClear = True
        Me.txtTokskCd_Fr.orgLabelNm1 = Nothing
        Me.txtTokskCd_Fr.orgLabelNm2 = Nothing
        Me.txtTokskCd_Fr.orgLabelRm = Me.lblTokskRm_F
        Me.txtTokskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_Fr.orgNeedValidCheck = True
        Me.txtTokskCd_Fr.orgNeedZaikoYou = False
        Me.txtTokskCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_Fr.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_Fr.TabIndex = 2
        Me.txtTokskCd_Fr.Text = "XXXXQXXXXQXXXX"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(42, 52)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "得意先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(45, 81)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 4
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(647, 75)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 6
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(541, 75)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(42, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "伝票日付"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(224, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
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
        'pnlDetail
        '
        Me.pnlDetail.Controls.Add(Me.spdMain)
        Me.pnlDetail.Location = New System.Drawing.Point(0, 119)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(788, 368)
        Me.pnlDetail.TabIndex = 13
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Bnr, Row 0, Column 0, Z9/Z9"
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(1, 1)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.AsNeeded
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Bnr})
        Me.spdMain.Size = New System.Drawing.Size(759, 364)
        Me.spdMain.TabIndex = 8
        Me.spdMain.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMain.SetViewportLeftColumn(0, 0, 2)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Bnr
        '
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        CurrencyCellType2.Separator = ","
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        CurrencyCellType4.Separator = ","
        CurrencyCellType4.ShowCurrencySymbol = False
        CurrencyCellType4.ShowSeparator = True
        CurrencyCellType5.Separator = ","
        CurrencyCellType5.ShowCurrencySymbol = False
        CurrencyCellType5.ShowSeparator = True
        CurrencyCellType6.Separator = ","
        CurrencyCellType6.ShowCurrencySymbol = False
        CurrencyCellType6.ShowSeparator = True
        CurrencyCellType7.Separator = ","
        CurrencyCellType7.ShowCurrencySymbol = False
        CurrencyCellType7.ShowSeparator = True
        CurrencyCellType8.Separator = ","
        CurrencyCellType8.ShowCurrencySymbol = False
        CurrencyCellType8.ShowSeparator = True
        CurrencyCellType9.Separator = ","
        CurrencyCellType9.ShowCurrencySymbol = False
        CurrencyCellType9.ShowSeparator = True
        CurrencyCellType10.Separator = ","
        CurrencyCellType10.ShowCurrencySymbol = False
        CurrencyCellType10.ShowSeparator = True
        CurrencyCellType11.Separator = ","
        CurrencyCellType11.ShowCurrencySymbol = False
        CurrencyCellType11.ShowSeparator = True
        CurrencyCellType12.Separator = ","
        CurrencyCellType12.ShowCurrencySymbol = False
        CurrencyCellType12.ShowSeparator = True
        CurrencyCellType13.Separator = ","
        CurrencyCellType13.ShowCurrencySymbol = False
        CurrencyCellType13.ShowSeparator = True
        CurrencyCellType14.Separator = ","
        CurrencyCellType14.ShowCurrencySymbol = False
        CurrencyCellType14.ShowSeparator = True
        CurrencyCellType15.Separator = ","
        CurrencyCellType15.ShowCurrencySymbol = False
        CurrencyCellType15.ShowSeparator = True
        Me.spdMain_Bnr.Reset()
        Me.spdMain_Bnr.SheetName = "Bnr"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Bnr.ColumnCount = 17
        Me.spdMain_Bnr.ColumnHeader.RowCount = 2
        Me.spdMain_Bnr.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Bnr.Cells.Get(0, 0).Locked = False
        Me.spdMain_Bnr.Cells.Get(0, 0).Value = "Z9/Z9"
        Me.spdMain_Bnr.Cells.Get(0, 1).Value = "Ｋ"
        Me.spdMain_Bnr.Cells.Get(0, 2).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 2).Value = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.spdMain_Bnr.Cells.Get(0, 3).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 3).Value = -99999999999L
        Me.spdMain_Bnr.Cells.Get(0, 4).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 4).Value = -99999999999L
        Me.spdMain_Bnr.Cells.Get(0, 5).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 5).Value = -99999999999L
        Me.spdMain_Bnr.Cells.Get(0, 6).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 6).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 6).Value = -99999999999L
        Me.spdMain_Bnr.Cells.Get(0, 7).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Bnr.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Bnr.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Bnr.Cells.Get(0, 7).Value = -99999999999L
        Me.spdMain_Bnr.Cells.Get(0, 16).Value = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.spdMain_Bnr.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Bnr.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Bnr.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Bnr.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 0).Value = "月日"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 1).Value = "曜日"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 7
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 2).Value = "売　　　　上"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 9).ColumnSpan = 8
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(0, 9).Value = "入　　　　金"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 0).Value = " "
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 1).Value = "　"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 2).Value = "売上"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 3).Value = "返品"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 4).Value = "値引"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 5).Value = "経費"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 6).Value = "純売上"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 7).Value = "消費税"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 8).Value = "合計"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 9).Value = "現金"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 10).Value = "小切手"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 11).Value = "振込"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 12).Value = "手形"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 13).Value = "支払手数料"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 14).Value = "値引"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 15).Value = "相殺等"
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.Cells.Get(1, 16).Value = "合計"
        Me.spdMain_Bnr.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Bnr.ColumnHeader.Rows.Get(1).Height = 21.0!
        TextCellType1.BackgroundImage = New FarPoint.Win.Picture(Nothing, FarPoint.Win.RenderStyle.Normal, System.Drawing.Color.Empty, 0, FarPoint.Win.HorizontalAlignment.Center, FarPoint.Win.VerticalAlignment.Top)
        Me.spdMain_Bnr.Columns.Get(0).CellType = TextCellType1
        Me.spdMain_Bnr.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(0).Label = " "
        Me.spdMain_Bnr.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(0).Width = 45.0!
        TextCellType2.BackgroundImage = New FarPoint.Win.Picture(Nothing, FarPoint.Win.RenderStyle.Normal, System.Drawing.Color.Empty, 0, FarPoint.Win.HorizontalAlignment.Center, FarPoint.Win.VerticalAlignment.Top)
        Me.spdMain_Bnr.Columns.Get(1).CellType = TextCellType2
        Me.spdMain_Bnr.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(1).Label = "　"
        Me.spdMain_Bnr.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(1).Width = 45.0!
        Me.spdMain_Bnr.Columns.Get(2).CellType = CurrencyCellType1
        Me.spdMain_Bnr.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(2).Label = "売上"
        Me.spdMain_Bnr.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(2).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(3).CellType = CurrencyCellType2
        Me.spdMain_Bnr.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(3).Label = "返品"
        Me.spdMain_Bnr.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(3).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(4).CellType = CurrencyCellType3
        Me.spdMain_Bnr.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(4).Label = "値引"
        Me.spdMain_Bnr.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(4).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(5).CellType = CurrencyCellType4
        Me.spdMain_Bnr.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(5).Label = "経費"
        Me.spdMain_Bnr.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(5).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(6).CellType = CurrencyCellType5
        Me.spdMain_Bnr.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(6).Label = "純売上"
        Me.spdMain_Bnr.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(6).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(7).CellType = CurrencyCellType6
        Me.spdMain_Bnr.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(7).Label = "消費税"
        Me.spdMain_Bnr.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(7).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(8).CellType = CurrencyCellType7
        Me.spdMain_Bnr.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(8).Label = "合計"
        Me.spdMain_Bnr.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(8).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(9).CellType = CurrencyCellType8
        Me.spdMain_Bnr.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(9).Label = "現金"
        Me.spdMain_Bnr.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(9).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(10).CellType = CurrencyCellType9
        Me.spdMain_Bnr.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(10).Label = "小切手"
        Me.spdMain_Bnr.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(10).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(11).CellType = CurrencyCellType10
        Me.spdMain_Bnr.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(11).Label = "振込"
        Me.spdMain_Bnr.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(11).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(12).CellType = CurrencyCellType11
        Me.spdMain_Bnr.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(12).Label = "手形"
        Me.spdMain_Bnr.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(12).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(13).CellType = CurrencyCellType12
        Me.spdMain_Bnr.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(13).Label = "支払手数料"
        Me.spdMain_Bnr.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(13).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(14).CellType = CurrencyCellType13
        Me.spdMain_Bnr.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(14).Label = "値引"
        Me.spdMain_Bnr.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(14).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(15).CellType = CurrencyCellType14
        Me.spdMain_Bnr.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(15).Label = "相殺等"
        Me.spdMain_Bnr.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(15).Width = 85.0!
        Me.spdMain_Bnr.Columns.Get(16).CellType = CurrencyCellType15
        Me.spdMain_Bnr.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Bnr.Columns.Get(16).Label = "合計"
        Me.spdMain_Bnr.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Bnr.Columns.Get(16).Width = 85.0!
        Me.spdMain_Bnr.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Bnr.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Bnr.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Bnr.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Bnr.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Bnr.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Bnr.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Bnr.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Bnr.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.FrozenColumnCount = 2
        Me.spdMain_Bnr.FrozenTrailingRowCount = 1
        Me.spdMain_Bnr.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.spdMain_Bnr.RestrictColumns = True
        Me.spdMain_Bnr.RestrictRows = True
        Me.spdMain_Bnr.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Bnr.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMain_Bnr.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Bnr.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Bnr.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Bnr.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.RowHeader.Rows.Default.Resizable = False
        Me.spdMain_Bnr.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.Rows.Default.Resizable = False
        Me.spdMain_Bnr.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Bnr.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Bnr.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Bnr.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Bnr.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Bnr.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Bnr.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '  Reset to the default Lotus 1-2-3 style
        Me.spdMain_Bnr.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        '
        'GcShortcut1
        '
        '
        'FRM_LU08_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LU08_001"
        Me.Text = "売上入金日計表 FRM_LU08_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetail.ResumeLayout(False)
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Bnr.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Bnr.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Bnr.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Bnr.SheetCornerStyle.Locked = False
        Me.spdMain_Bnr.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Bnr.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Bnr.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Bnr.DefaultStyle.Locked = False
        Me.spdMain_Bnr.Protect = True
        CType(Me.spdMain_Bnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents lblJyuNo_Between As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm_T As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_To As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRm_F As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_Fr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlDetail As System.Windows.Forms.Panel
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Bnr As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtDenYmd_T As Ctl_GcColorDate
    Friend WithEvents txtDenYmd_F As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

End Class
