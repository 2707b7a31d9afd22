Partial Class PurchaseDetailForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboJoken = New Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New Ctl_GcCdBox(Me.components)
        Me.txtHinCdFr = New Ctl_GcCdBox(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSirskCd = New Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.txtDenYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New Ctl_GcColorDate(Me.components)
        Me.cboKey3 = New Ctl_GcColorCombo(Me.components)
        Me.cboKey2 = New Ctl_GcColorCombo(Me.components)
        Me.cboKey1 = New Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.spdMain_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me._businessCombo2 = New Ctl_GcColorCombo(Me.components)
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._businessCombo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnF9.Text = "ｴｸｽﾎﾟｰﾄ"
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "仕入明細表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblTanRm)
        Me.Panel1.Controls.Add(Me._businessCombo2)
        Me.Panel1.Controls.Add(Me.txtTanCd)
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtHinCdTo)
        Me.Panel1.Controls.Add(Me.txtHinCdFr)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtSirskCd)
        Me.Panel1.Controls.Add(Me.lblSirskRm)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.txtDenYmdTo)
        Me.Panel1.Controls.Add(Me.txtDenYmdFr)
        Me.Panel1.Controls.Add(Me.cboKey3)
        Me.Panel1.Controls.Add(Me.cboKey2)
        Me.Panel1.Controls.Add(Me.cboKey1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 156)
        Me.Panel1.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJoken.DropDown.AllowResize = False
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(120, 20)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJoken}, New String() {"SwitchDropDown"}))
        Me.cboJoken.Size = New System.Drawing.Size(273, 19)
        Me.cboJoken.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(405, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 11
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
        Me.txtHinCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(642, 64)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Nothing
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 5
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinCdFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinCdFr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(482, 64)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Nothing
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 4
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(43, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "仕入先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSirskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(120, 64)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 3
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(246, 67)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 13
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(46, 130)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 15
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(619, 117)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 17
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(513, 117)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 16
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmdTo.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(252, 42)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.TabIndex = 2
        Me.txtDenYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmdFr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(120, 42)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.TabIndex = 1
        Me.txtDenYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(378, 108)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 14
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(251, 108)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 13
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(120, 108)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(126, 19)
        Me.cboKey1.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(43, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "並べ替え"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(43, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "仕入日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(43, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(615, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "～"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(225, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Goukeihyou_Nuki, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 156)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2, Me.spdMain_Sheet3})
        Me.spdMain.Size = New System.Drawing.Size(788, 330)
        Me.spdMain.TabIndex = 1
        Me.spdMain.ActiveSheetIndex = 2
        Me.spdMain.SetViewportLeftColumn(0, 0, 1)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        Me.spdMain.SetViewportLeftColumn(2, 0, 2)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Meisaihyou"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 14
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 5
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "DATA_NO"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.FrozenColumnCount = 1
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.Rows.Default.Height = 19!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Goukeihyou"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet2.ColumnCount = 504
        Me.spdMain_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet2.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet2.Cells.Get(0, 10).ParseFormatString = "P"
        Me.spdMain_Sheet2.Cells.Get(0, 10).Value = 0.99R
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "数量"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "金額"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "税抜粗利"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "粗利率"
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.Columns.Get(1).Label = "並べ替え１"
        Me.spdMain_Sheet2.Columns.Get(1).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(2).Width = 156!
        Me.spdMain_Sheet2.Columns.Get(3).Label = "並べ替え２"
        Me.spdMain_Sheet2.Columns.Get(3).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(4).Width = 157!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "並べ替え３"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(6).Width = 154!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "数量"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(8).Label = "金額"
        Me.spdMain_Sheet2.Columns.Get(8).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(9).Label = "税抜粗利"
        Me.spdMain_Sheet2.Columns.Get(9).Width = 110!
        Me.spdMain_Sheet2.Columns.Get(10).Label = "粗利率"
        Me.spdMain_Sheet2.Columns.Get(10).Width = 55!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.Protect = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet3
        '
        Me.spdMain_Sheet3.Reset()
        Me.spdMain_Sheet3.SheetName = "Goukeihyou_Nuki"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet3.ColumnCount = 505
        Me.spdMain_Sheet3.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet3.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet3.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet3.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet3.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK"
        Me.spdMain_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet3.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet3.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet3.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet3.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet3.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet3.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet3.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet3.Cells.Get(0, 10).Value = 99999999999L
        Me.spdMain_Sheet3.Cells.Get(0, 11).ParseFormatString = "P"
        Me.spdMain_Sheet3.Cells.Get(0, 11).Value = 0.99R
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "数量"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "税抜金額"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "消費税"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "税抜粗利"
        Me.spdMain_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "粗利率"
        Me.spdMain_Sheet3.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.Columns.Get(1).Label = "並べ替え１"
        Me.spdMain_Sheet3.Columns.Get(1).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(2).Width = 156!
        Me.spdMain_Sheet3.Columns.Get(3).Label = "並べ替え２"
        Me.spdMain_Sheet3.Columns.Get(3).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(4).Width = 157!
        Me.spdMain_Sheet3.Columns.Get(5).Label = "並べ替え３"
        Me.spdMain_Sheet3.Columns.Get(5).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(6).Width = 154!
        Me.spdMain_Sheet3.Columns.Get(7).Label = "数量"
        Me.spdMain_Sheet3.Columns.Get(7).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(8).Label = "税抜金額"
        Me.spdMain_Sheet3.Columns.Get(8).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(9).Label = "消費税"
        Me.spdMain_Sheet3.Columns.Get(9).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(10).Label = "税抜粗利"
        Me.spdMain_Sheet3.Columns.Get(10).Width = 110!
        Me.spdMain_Sheet3.Columns.Get(11).Label = "粗利率"
        Me.spdMain_Sheet3.Columns.Get(11).Width = 55!
        Me.spdMain_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet3.FilterBar.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet3.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet3.FilterBarHeaderStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet3.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.Protect = True
        Me.spdMain_Sheet3.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet3.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet3.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet3.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet3.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet3.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet3.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet3.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(43, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "事業所"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(405, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(545, 88)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 22
        Me.lblTanRm.Text = "担当略名"
        '
        '_businessCombo2
        '
        Me._businessCombo2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me._businessCombo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me._businessCombo2.DropDown.AllowResize = False
        Me._businessCombo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._businessCombo2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me._businessCombo2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._businessCombo2.ListHeaderPane.Visible = False
        Me._businessCombo2.Location = New System.Drawing.Point(120, 86)
        Me._businessCombo2.Name = "cboJigyou"
        Me._businessCombo2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me._businessCombo2.Size = New System.Drawing.Size(126, 19)
        Me._businessCombo2.TabIndex = 6
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(483, 86)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 7
        Me.txtTanCd.Text = "1234"
        '
        'PurchaseDetailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LS03_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._businessCombo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
