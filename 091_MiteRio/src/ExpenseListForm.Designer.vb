Partial Class ExpenseListForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType4 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType5 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType6 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType23 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType24 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType8 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType9 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType10 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType11 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType12 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim TextCellType28 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType29 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CurrencyCellType13 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType14 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType15 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType16 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType17 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CurrencyCellType18 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExpenseListForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BusinessCombo = New Ctl_GcColorCombo(Me.components)
        Me.lblDenJigyo = New System.Windows.Forms.Label()
        Me.chkHaifu_Mi = New Ctl_ColorCheck()
        Me.chkHaifu_Sumi = New Ctl_ColorCheck()
        Me.txtSoukoCd = New Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New Ctl_GcCdBox(Me.components)
        Me.ProductNameToLabel = New System.Windows.Forms.Label()
        Me.txtHinCdFr = New Ctl_GcCdBox(Me.components)
        Me.ProductNameFromLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PrintTypeCombo = New Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.SalesSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spd1_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.spd1_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintTypeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.SalesSpread)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BusinessCombo)
        Me.Panel1.Controls.Add(Me.lblDenJigyo)
        Me.Panel1.Controls.Add(Me.chkHaifu_Mi)
        Me.Panel1.Controls.Add(Me.chkHaifu_Sumi)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.lblSoukoNm)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtHinCdTo)
        Me.Panel1.Controls.Add(Me.txtHinCdFr)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.ProductNameToLabel)
        Me.Panel1.Controls.Add(Me.ProductNameFromLabel)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.PrintTypeCombo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 146)
        Me.Panel1.TabIndex = 0
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BusinessCombo.DisabledForeColor = System.Drawing.Color.Black
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.BusinessCombo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BusinessCombo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(547, 27)
        Me.BusinessCombo.Name = "BusinessCombo"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(117, 19)
        Me.BusinessCombo.TabIndex = 1
        '
        'lblDenJigyo
        '
        Me.lblDenJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblDenJigyo.Location = New System.Drawing.Point(451, 27)
        Me.lblDenJigyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenJigyo.Name = "lblDenJigyo"
        Me.lblDenJigyo.Size = New System.Drawing.Size(96, 19)
        Me.lblDenJigyo.TabIndex = 79
        Me.lblDenJigyo.Text = "伝票の事業所"
        Me.lblDenJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHaifu_Mi
        '
        Me.chkHaifu_Mi.AutoSize = True
        Me.chkHaifu_Mi.Location = New System.Drawing.Point(648, 51)
        Me.chkHaifu_Mi.Name = "chkHaifu_Mi"
        Me.chkHaifu_Mi.Size = New System.Drawing.Size(68, 17)
        Me.chkHaifu_Mi.TabIndex = 5
        Me.chkHaifu_Mi.Text = "未配賦"
        Me.chkHaifu_Mi.UseVisualStyleBackColor = True
        '
        'chkHaifu_Sumi
        '
        Me.chkHaifu_Sumi.AutoSize = True
        Me.chkHaifu_Sumi.Location = New System.Drawing.Point(553, 51)
        Me.chkHaifu_Sumi.Name = "chkHaifu_Sumi"
        Me.chkHaifu_Sumi.Size = New System.Drawing.Size(82, 17)
        Me.chkHaifu_Sumi.TabIndex = 4
        Me.chkHaifu_Sumi.Text = "配賦済み"
        Me.chkHaifu_Sumi.UseVisualStyleBackColor = True
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSoukoCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSoukoCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(547, 71)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(60, 19)
        Me.txtSoukoCd.TabIndex = 7
        Me.txtSoukoCd.Text = "1234"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(613, 74)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(49, 13)
        Me.lblSoukoNm.TabIndex = 56
        Me.lblSoukoNm.Text = "倉庫名"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(451, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 19)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = "倉庫"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(451, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 19)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "配賦状況"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(24, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 19)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "商品"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCdTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCdTo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(454, 93)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.ProductNameToLabel
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(134, 19)
        Me.txtHinCdTo.TabIndex = 9
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'ProductNameToLabel
        '
        Me.ProductNameToLabel.AutoSize = True
        Me.ProductNameToLabel.Location = New System.Drawing.Point(593, 96)
        Me.ProductNameToLabel.Name = "ProductNameToLabel"
        Me.ProductNameToLabel.Size = New System.Drawing.Size(147, 13)
        Me.ProductNameToLabel.TabIndex = 48
        Me.ProductNameToLabel.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCdFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCdFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(120, 93)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.ProductNameFromLabel
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 8
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'ProductNameFromLabel
        '
        Me.ProductNameFromLabel.AutoSize = True
        Me.ProductNameFromLabel.Location = New System.Drawing.Point(252, 96)
        Me.ProductNameFromLabel.Name = "ProductNameFromLabel"
        Me.ProductNameFromLabel.Size = New System.Drawing.Size(147, 13)
        Me.ProductNameFromLabel.TabIndex = 48
        Me.ProductNameFromLabel.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(427, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "～"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(24, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 19)
        Me.Label9.TabIndex = 47
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(120, 71)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 6
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(251, 74)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 48
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(252, 49)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(97, 19)
        Me.txtKikanTo.Spin.AllowSpin = False
        Me.txtKikanTo.TabIndex = 3
        Me.txtKikanTo.Value = New Date(2010, 7, 8, C_DSN_COLS, 8, 47, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(120, 49)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.Spin.AllowSpin = False
        Me.txtKikanFr.TabIndex = 2
        Me.txtKikanFr.Value = New Date(2010, 7, 8, C_DSN_COLS, 8, 47, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(24, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 19)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "売上日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(225, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "～"
        '
        'PrintTypeCombo
        '
        Me.PrintTypeCombo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.PrintTypeCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintTypeCombo.DropDown.AllowResize = False
        Me.PrintTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintTypeCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.PrintTypeCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.PrintTypeCombo.ListHeaderPane.Visible = False
        Me.PrintTypeCombo.Location = New System.Drawing.Point(120, 27)
        Me.PrintTypeCombo.Name = "PrintTypeCombo"
        Me.PrintTypeCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.PrintTypeCombo.Size = New System.Drawing.Size(124, 19)
        Me.PrintTypeCombo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(24, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "帳票種別"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(27, 122)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 10
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(673, 116)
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
        Me.btnSearch.Location = New System.Drawing.Point(567, 116)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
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
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'SalesSpread
        '
        Me.SalesSpread.AccessibleDescription = "SalesSpread, Sheet_Cd, Row 0, Column 0"
        Me.SalesSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.SalesSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.SalesSpread.Location = New System.Drawing.Point(0, 146)
        Me.SalesSpread.Name = "SalesSpread"
        Me.SalesSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SalesSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1, Me.spd1_Sheet2, Me.spd1_Sheet3})
        Me.SalesSpread.Size = New System.Drawing.Size(788, 340)
        Me.SalesSpread.TabIndex = 2
        Me.SalesSpread.ActiveSheetIndex = 2
        Me.SalesSpread.SetViewportLeftColumn(0, 0, 5)
        Me.SalesSpread.SetViewportLeftColumn(1, 0, 5)
        Me.SalesSpread.SetViewportLeftColumn(2, 0, 4)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet_DenYmd"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 19
        Me.spd1_Sheet1.RowCount = 10
        Me.spd1_Sheet1.ActiveColumnIndex = 14
        Me.spd1_Sheet1.ActiveRowIndex = 2
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "XXXXXXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "9999/99/XX"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "XXXXXXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = "XXXXXXXXXQXX"
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 14).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 15).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 16).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 17).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, C_DSN_COLS).Value = "P"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "データNo（非表示）"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "売上日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "売上No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "得意先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "LotNo"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "配賦前原価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "諸経費"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "その他"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "配賦後原価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "税抜売価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "粗利額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "重量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "配賦後原単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "原"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spd1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.Columns.Get(0).Label = "データNo（非表示）"
        Me.spd1_Sheet1.Columns.Get(0).Width = 81.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "売上日"
        Me.spd1_Sheet1.Columns.Get(1).Width = 81.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "売上No"
        Me.spd1_Sheet1.Columns.Get(2).Width = 68.0!
        Me.spd1_Sheet1.Columns.Get(3).CellType = TextCellType1
        Me.spd1_Sheet1.Columns.Get(3).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(3).Locked = True
        Me.spd1_Sheet1.Columns.Get(3).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(3).Width = 100.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "得意先略名"
        Me.spd1_Sheet1.Columns.Get(4).Locked = True
        Me.spd1_Sheet1.Columns.Get(4).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(4).Width = 140.0!
        Me.spd1_Sheet1.Columns.Get(5).CellType = TextCellType17
        Me.spd1_Sheet1.Columns.Get(5).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(5).Locked = True
        Me.spd1_Sheet1.Columns.Get(5).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(5).Width = 93.0!
        Me.spd1_Sheet1.Columns.Get(6).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(6).Locked = True
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(6).Width = 200.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "規格・型番"
        Me.spd1_Sheet1.Columns.Get(7).Locked = True
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(7).Width = 101.0!
        Me.spd1_Sheet1.Columns.Get(8).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(8).Label = "LotNo"
        Me.spd1_Sheet1.Columns.Get(8).Locked = True
        Me.spd1_Sheet1.Columns.Get(8).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(8).Width = 105.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(9).CellType = CurrencyCellType1
        Me.spd1_Sheet1.Columns.Get(9).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(9).Label = "配賦前原価"
        Me.spd1_Sheet1.Columns.Get(9).Locked = True
        Me.spd1_Sheet1.Columns.Get(9).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(9).Width = 94.0!
        CurrencyCellType2.DecimalPlaces = 0
        CurrencyCellType2.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType2.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType2.Separator = ","
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(10).CellType = CurrencyCellType2
        Me.spd1_Sheet1.Columns.Get(10).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(10).Label = "諸経費"
        Me.spd1_Sheet1.Columns.Get(10).Locked = True
        Me.spd1_Sheet1.Columns.Get(10).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(10).Width = 75.0!
        Me.spd1_Sheet1.Columns.Get(11).Label = "その他"
        Me.spd1_Sheet1.Columns.Get(11).Width = 75.0!
        CurrencyCellType3.DecimalPlaces = 0
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(12).CellType = CurrencyCellType3
        Me.spd1_Sheet1.Columns.Get(12).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(12).Label = "配賦後原価"
        Me.spd1_Sheet1.Columns.Get(12).Locked = True
        Me.spd1_Sheet1.Columns.Get(12).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(12).Width = 94.0!
        Me.spd1_Sheet1.Columns.Get(13).Label = "税抜売価"
        Me.spd1_Sheet1.Columns.Get(13).Width = 94.0!
        CurrencyCellType4.DecimalPlaces = 0
        CurrencyCellType4.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType4.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType4.Separator = ","
        CurrencyCellType4.ShowCurrencySymbol = False
        CurrencyCellType4.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(14).CellType = CurrencyCellType4
        Me.spd1_Sheet1.Columns.Get(14).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(14).Label = "粗利額"
        Me.spd1_Sheet1.Columns.Get(14).Locked = True
        Me.spd1_Sheet1.Columns.Get(14).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(14).Width = 85.0!
        CurrencyCellType5.DecimalPlaces = 0
        CurrencyCellType5.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType5.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType5.Separator = ","
        CurrencyCellType5.ShowCurrencySymbol = False
        CurrencyCellType5.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(15).CellType = CurrencyCellType5
        Me.spd1_Sheet1.Columns.Get(15).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(15).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(15).Locked = True
        Me.spd1_Sheet1.Columns.Get(15).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(15).Width = 71.0!
        CurrencyCellType6.DecimalPlaces = 0
        CurrencyCellType6.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType6.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType6.Separator = ","
        CurrencyCellType6.ShowCurrencySymbol = False
        CurrencyCellType6.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(16).CellType = CurrencyCellType6
        Me.spd1_Sheet1.Columns.Get(16).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(16).Label = "重量"
        Me.spd1_Sheet1.Columns.Get(16).Locked = True
        Me.spd1_Sheet1.Columns.Get(16).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.Columns.Get(16).Width = 71.0!
        Me.spd1_Sheet1.Columns.Get(17).Label = "配賦後原単価"
        Me.spd1_Sheet1.Columns.Get(17).Width = 94.0!
        Me.spd1_Sheet1.Columns.Get(C_DSN_COLS).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet1.Columns.Get(C_DSN_COLS).Label = "原"
        Me.spd1_Sheet1.Columns.Get(C_DSN_COLS).Width = 35.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.Rows.Default.Height = 18.0!
        Me.spd1_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spd1_Sheet2
        '
        Me.spd1_Sheet2.Reset()
        Me.spd1_Sheet2.SheetName = "Sheet_DenNo"
        Me.spd1_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet2.ColumnCount = 19
        Me.spd1_Sheet2.RowCount = 10
        Me.spd1_Sheet2.ActiveColumnIndex = 17
        Me.spd1_Sheet2.Cells.Get(0, 0).Value = "XXXXXXXXX"
        Me.spd1_Sheet2.Cells.Get(0, 1).Value = "XXXXXXXXX"
        Me.spd1_Sheet2.Cells.Get(0, 2).Value = "9999/99/XX"
        Me.spd1_Sheet2.Cells.Get(0, 3).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet2.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet2.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet2.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet2.Cells.Get(0, 8).Value = "XXXXXXXXXQXX"
        Me.spd1_Sheet2.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 10).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 11).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 12).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 13).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 14).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 15).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 16).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, 17).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet2.Cells.Get(0, C_DSN_COLS).Value = "P"
        Me.spd1_Sheet2.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "データNo（非表示）"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "売上No"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "売上日"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "得意先略名"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "LotNo"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "配賦前原価"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "諸経費"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "その他"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "配賦後原価"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "税抜売価"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 14).Value = "粗利額"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 15).Value = "数量"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 16).Value = "重量"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, 17).Value = "配賦後原単価"
        Me.spd1_Sheet2.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "原"
        Me.spd1_Sheet2.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spd1_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.Columns.Get(0).Label = "データNo（非表示）"
        Me.spd1_Sheet2.Columns.Get(0).Width = 81.0!
        Me.spd1_Sheet2.Columns.Get(1).Label = "売上No"
        Me.spd1_Sheet2.Columns.Get(1).Width = 68.0!
        Me.spd1_Sheet2.Columns.Get(2).Label = "売上日"
        Me.spd1_Sheet2.Columns.Get(2).Width = 81.0!
        Me.spd1_Sheet2.Columns.Get(3).CellType = TextCellType23
        Me.spd1_Sheet2.Columns.Get(3).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet2.Columns.Get(3).Locked = True
        Me.spd1_Sheet2.Columns.Get(3).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(3).Width = 100.0!
        Me.spd1_Sheet2.Columns.Get(4).Label = "得意先略名"
        Me.spd1_Sheet2.Columns.Get(4).Locked = True
        Me.spd1_Sheet2.Columns.Get(4).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(4).Width = 140.0!
        Me.spd1_Sheet2.Columns.Get(5).CellType = TextCellType24
        Me.spd1_Sheet2.Columns.Get(5).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet2.Columns.Get(5).Locked = True
        Me.spd1_Sheet2.Columns.Get(5).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(5).Width = 93.0!
        Me.spd1_Sheet2.Columns.Get(6).Label = "品名"
        Me.spd1_Sheet2.Columns.Get(6).Locked = True
        Me.spd1_Sheet2.Columns.Get(6).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(6).Width = 200.0!
        Me.spd1_Sheet2.Columns.Get(7).Label = "規格・型番"
        Me.spd1_Sheet2.Columns.Get(7).Locked = True
        Me.spd1_Sheet2.Columns.Get(7).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(7).Width = 101.0!
        Me.spd1_Sheet2.Columns.Get(8).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(8).Label = "LotNo"
        Me.spd1_Sheet2.Columns.Get(8).Locked = True
        Me.spd1_Sheet2.Columns.Get(8).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(8).Width = 105.0!
        CurrencyCellType7.DecimalPlaces = 0
        CurrencyCellType7.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType7.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType7.Separator = ","
        CurrencyCellType7.ShowCurrencySymbol = False
        CurrencyCellType7.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(9).CellType = CurrencyCellType7
        Me.spd1_Sheet2.Columns.Get(9).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(9).Label = "配賦前原価"
        Me.spd1_Sheet2.Columns.Get(9).Locked = True
        Me.spd1_Sheet2.Columns.Get(9).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(9).Width = 94.0!
        CurrencyCellType8.DecimalPlaces = 0
        CurrencyCellType8.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType8.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType8.Separator = ","
        CurrencyCellType8.ShowCurrencySymbol = False
        CurrencyCellType8.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(10).CellType = CurrencyCellType8
        Me.spd1_Sheet2.Columns.Get(10).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(10).Label = "諸経費"
        Me.spd1_Sheet2.Columns.Get(10).Locked = True
        Me.spd1_Sheet2.Columns.Get(10).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(10).Width = 75.0!
        Me.spd1_Sheet2.Columns.Get(11).Label = "その他"
        Me.spd1_Sheet2.Columns.Get(11).Width = 75.0!
        CurrencyCellType9.DecimalPlaces = 0
        CurrencyCellType9.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType9.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType9.Separator = ","
        CurrencyCellType9.ShowCurrencySymbol = False
        CurrencyCellType9.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(12).CellType = CurrencyCellType9
        Me.spd1_Sheet2.Columns.Get(12).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(12).Label = "配賦後原価"
        Me.spd1_Sheet2.Columns.Get(12).Locked = True
        Me.spd1_Sheet2.Columns.Get(12).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(12).Width = 94.0!
        Me.spd1_Sheet2.Columns.Get(13).Label = "税抜売価"
        Me.spd1_Sheet2.Columns.Get(13).Width = 94.0!
        CurrencyCellType10.DecimalPlaces = 0
        CurrencyCellType10.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType10.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType10.Separator = ","
        CurrencyCellType10.ShowCurrencySymbol = False
        CurrencyCellType10.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(14).CellType = CurrencyCellType10
        Me.spd1_Sheet2.Columns.Get(14).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(14).Label = "粗利額"
        Me.spd1_Sheet2.Columns.Get(14).Locked = True
        Me.spd1_Sheet2.Columns.Get(14).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(14).Width = 85.0!
        CurrencyCellType11.DecimalPlaces = 0
        CurrencyCellType11.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType11.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType11.Separator = ","
        CurrencyCellType11.ShowCurrencySymbol = False
        CurrencyCellType11.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(15).CellType = CurrencyCellType11
        Me.spd1_Sheet2.Columns.Get(15).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(15).Label = "数量"
        Me.spd1_Sheet2.Columns.Get(15).Locked = True
        Me.spd1_Sheet2.Columns.Get(15).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(15).Width = 71.0!
        CurrencyCellType12.DecimalPlaces = 0
        CurrencyCellType12.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType12.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType12.Separator = ","
        CurrencyCellType12.ShowCurrencySymbol = False
        CurrencyCellType12.ShowSeparator = True
        Me.spd1_Sheet2.Columns.Get(16).CellType = CurrencyCellType12
        Me.spd1_Sheet2.Columns.Get(16).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(16).Label = "重量"
        Me.spd1_Sheet2.Columns.Get(16).Locked = True
        Me.spd1_Sheet2.Columns.Get(16).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.Columns.Get(16).Width = 71.0!
        Me.spd1_Sheet2.Columns.Get(17).Label = "配賦後原単価"
        Me.spd1_Sheet2.Columns.Get(17).Width = 94.0!
        Me.spd1_Sheet2.Columns.Get(C_DSN_COLS).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet2.Columns.Get(C_DSN_COLS).Label = "原"
        Me.spd1_Sheet2.Columns.Get(C_DSN_COLS).Width = 35.0!
        Me.spd1_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet2.DefaultStyle.Locked = False
        Me.spd1_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet2.FilterBar.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet2.FilterBarHeaderStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Sheet2.Protect = True
        Me.spd1_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet2.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet2.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.Rows.Default.Height = 18.0!
        Me.spd1_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet2.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet2.SheetCornerStyle.Locked = False
        Me.spd1_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet2.SheetCornerStyle.VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet2.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet2.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spd1_Sheet3
        '
        Me.spd1_Sheet3.Reset()
        Me.spd1_Sheet3.SheetName = "Sheet_Cd"
        Me.spd1_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet3.ColumnCount = 19
        Me.spd1_Sheet3.RowCount = 10
        Me.spd1_Sheet3.Cells.Get(0, 0).Value = "XXXXXXXXX"
        Me.spd1_Sheet3.Cells.Get(0, 1).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet3.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet3.Cells.Get(0, 3).Value = "9999/99/XX"
        Me.spd1_Sheet3.Cells.Get(0, 4).Value = "XXXXXXXXX"
        Me.spd1_Sheet3.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX"
        Me.spd1_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet3.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet3.Cells.Get(0, 8).Value = "XXXXXXXXXQXX"
        Me.spd1_Sheet3.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 10).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 11).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 12).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 13).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 14).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 15).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 16).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, 17).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet3.Cells.Get(0, C_DSN_COLS).Value = "P"
        Me.spd1_Sheet3.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "データNo（非表示）"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "売上日"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 4).Value = "売上No"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "LotNo"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "配賦前原価"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "諸経費"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "その他"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 12).Value = "配賦後原価"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 13).Value = "税抜売価"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 14).Value = "粗利額"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 15).Value = "数量"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 16).Value = "重量"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, 17).Value = "配賦後原単価"
        Me.spd1_Sheet3.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "原"
        Me.spd1_Sheet3.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet3.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ColumnHeader.Rows.Get(0).Height = 22.0!
        Me.spd1_Sheet3.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.Columns.Get(0).Label = "データNo（非表示）"
        Me.spd1_Sheet3.Columns.Get(0).Width = 81.0!
        Me.spd1_Sheet3.Columns.Get(1).CellType = TextCellType28
        Me.spd1_Sheet3.Columns.Get(1).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(1).Label = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet3.Columns.Get(1).Locked = True
        Me.spd1_Sheet3.Columns.Get(1).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(1).Width = 100.0!
        Me.spd1_Sheet3.Columns.Get(2).Label = "得意先略名"
        Me.spd1_Sheet3.Columns.Get(2).Locked = True
        Me.spd1_Sheet3.Columns.Get(2).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(2).Width = 140.0!
        Me.spd1_Sheet3.Columns.Get(3).Label = "売上日"
        Me.spd1_Sheet3.Columns.Get(3).Width = 81.0!
        Me.spd1_Sheet3.Columns.Get(4).Label = "売上No"
        Me.spd1_Sheet3.Columns.Get(4).Width = 68.0!
        Me.spd1_Sheet3.Columns.Get(5).CellType = TextCellType29
        Me.spd1_Sheet3.Columns.Get(5).HorizontalAlignment = CType(0, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet3.Columns.Get(5).Locked = True
        Me.spd1_Sheet3.Columns.Get(5).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(5).Width = 93.0!
        Me.spd1_Sheet3.Columns.Get(6).Label = "品名"
        Me.spd1_Sheet3.Columns.Get(6).Locked = True
        Me.spd1_Sheet3.Columns.Get(6).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(6).Width = 200.0!
        Me.spd1_Sheet3.Columns.Get(7).Label = "規格・型番"
        Me.spd1_Sheet3.Columns.Get(7).Locked = True
        Me.spd1_Sheet3.Columns.Get(7).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(7).Width = 101.0!
        Me.spd1_Sheet3.Columns.Get(8).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(8).Label = "LotNo"
        Me.spd1_Sheet3.Columns.Get(8).Locked = True
        Me.spd1_Sheet3.Columns.Get(8).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(8).Width = 105.0!
        CurrencyCellType13.DecimalPlaces = 0
        CurrencyCellType13.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType13.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType13.Separator = ","
        CurrencyCellType13.ShowCurrencySymbol = False
        CurrencyCellType13.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(9).CellType = CurrencyCellType13
        Me.spd1_Sheet3.Columns.Get(9).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(9).Label = "配賦前原価"
        Me.spd1_Sheet3.Columns.Get(9).Locked = True
        Me.spd1_Sheet3.Columns.Get(9).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(9).Width = 94.0!
        CurrencyCellType14.DecimalPlaces = 0
        CurrencyCellType14.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType14.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType14.Separator = ","
        CurrencyCellType14.ShowCurrencySymbol = False
        CurrencyCellType14.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(10).CellType = CurrencyCellType14
        Me.spd1_Sheet3.Columns.Get(10).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(10).Label = "諸経費"
        Me.spd1_Sheet3.Columns.Get(10).Locked = True
        Me.spd1_Sheet3.Columns.Get(10).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(10).Width = 75.0!
        Me.spd1_Sheet3.Columns.Get(11).Label = "その他"
        Me.spd1_Sheet3.Columns.Get(11).Width = 75.0!
        CurrencyCellType15.DecimalPlaces = 0
        CurrencyCellType15.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType15.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType15.Separator = ","
        CurrencyCellType15.ShowCurrencySymbol = False
        CurrencyCellType15.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(12).CellType = CurrencyCellType15
        Me.spd1_Sheet3.Columns.Get(12).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(12).Label = "配賦後原価"
        Me.spd1_Sheet3.Columns.Get(12).Locked = True
        Me.spd1_Sheet3.Columns.Get(12).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(12).Width = 94.0!
        Me.spd1_Sheet3.Columns.Get(13).Label = "税抜売価"
        Me.spd1_Sheet3.Columns.Get(13).Width = 94.0!
        CurrencyCellType16.DecimalPlaces = 0
        CurrencyCellType16.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType16.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType16.Separator = ","
        CurrencyCellType16.ShowCurrencySymbol = False
        CurrencyCellType16.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(14).CellType = CurrencyCellType16
        Me.spd1_Sheet3.Columns.Get(14).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(14).Label = "粗利額"
        Me.spd1_Sheet3.Columns.Get(14).Locked = True
        Me.spd1_Sheet3.Columns.Get(14).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(14).Width = 85.0!
        CurrencyCellType17.DecimalPlaces = 0
        CurrencyCellType17.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType17.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType17.Separator = ","
        CurrencyCellType17.ShowCurrencySymbol = False
        CurrencyCellType17.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(15).CellType = CurrencyCellType17
        Me.spd1_Sheet3.Columns.Get(15).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(15).Label = "数量"
        Me.spd1_Sheet3.Columns.Get(15).Locked = True
        Me.spd1_Sheet3.Columns.Get(15).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(15).Width = 71.0!
        CurrencyCellType18.DecimalPlaces = 0
        CurrencyCellType18.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        CurrencyCellType18.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        CurrencyCellType18.Separator = ","
        CurrencyCellType18.ShowCurrencySymbol = False
        CurrencyCellType18.ShowSeparator = True
        Me.spd1_Sheet3.Columns.Get(16).CellType = CurrencyCellType18
        Me.spd1_Sheet3.Columns.Get(16).HorizontalAlignment = CType(3, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(16).Label = "重量"
        Me.spd1_Sheet3.Columns.Get(16).Locked = True
        Me.spd1_Sheet3.Columns.Get(16).VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.Columns.Get(16).Width = 71.0!
        Me.spd1_Sheet3.Columns.Get(17).Label = "配賦後原単価"
        Me.spd1_Sheet3.Columns.Get(17).Width = 94.0!
        Me.spd1_Sheet3.Columns.Get(C_DSN_COLS).HorizontalAlignment = CType(2, FarPoint.Win.Spread.CellHorizontalAlignment)
        Me.spd1_Sheet3.Columns.Get(C_DSN_COLS).Label = "原"
        Me.spd1_Sheet3.Columns.Get(C_DSN_COLS).Width = 35.0!
        Me.spd1_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet3.DefaultStyle.Locked = False
        Me.spd1_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet3.FilterBar.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet3.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet3.FilterBarHeaderStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet3.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Sheet3.Protect = True
        Me.spd1_Sheet3.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet3.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet3.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet3.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.Rows.Default.Height = 18.0!
        Me.spd1_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet3.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet3.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet3.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet3.SheetCornerStyle.Locked = False
        Me.spd1_Sheet3.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet3.SheetCornerStyle.VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
        Me.spd1_Sheet3.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet3.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spd1_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ExpenseListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ExpenseListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintTypeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
