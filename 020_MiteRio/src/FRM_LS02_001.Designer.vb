<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS02_001
    Inherits FRM_COM01_001

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim c As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Me.lblSirskRm = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New Ctl_GcCdBox(Me.components)
        Me.txtSoukoCd = New Ctl_GcCdBox(Me.components)
        Me.txtSirskCd = New Ctl_GcCdBox(Me.components)
        Me.txtHinCdFr = New Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkHaifu_Mi = New Ctl_ColorCheck()
        Me.chkHaifu_Sumi = New Ctl_ColorCheck()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboTyohyo = New Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.lblSirskRm.SuspendLayout()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblFrmTitle.Text = "輸入経費リスト"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.lblSirskRm)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'lblSirskRm
        '
        Me.lblSirskRm.Controls.Add(Me.Label5)
        Me.lblSirskRm.Controls.Add(Me.lblHinRmTo)
        Me.lblSirskRm.Controls.Add(Me.lblSoukoRm)
        Me.lblSirskRm.Controls.Add(Me.Label8)
        Me.lblSirskRm.Controls.Add(Me.lblHinRmFr)
        Me.lblSirskRm.Controls.Add(Me.txtHinCdTo)
        Me.lblSirskRm.Controls.Add(Me.txtSoukoCd)
        Me.lblSirskRm.Controls.Add(Me.txtSirskCd)
        Me.lblSirskRm.Controls.Add(Me.txtHinCdFr)
        Me.lblSirskRm.Controls.Add(Me.txtKikanTo)
        Me.lblSirskRm.Controls.Add(Me.txtKikanFr)
        Me.lblSirskRm.Controls.Add(Me.btnSyosai)
        Me.lblSirskRm.Controls.Add(Me.btnSearch)
        Me.lblSirskRm.Controls.Add(Me.chkHaifu_Mi)
        Me.lblSirskRm.Controls.Add(Me.chkHaifu_Sumi)
        Me.lblSirskRm.Controls.Add(Me.chkPreview)
        Me.lblSirskRm.Controls.Add(Me.Label7)
        Me.lblSirskRm.Controls.Add(Me.cboTyohyo)
        Me.lblSirskRm.Controls.Add(Me.Label9)
        Me.lblSirskRm.Controls.Add(Me.Label6)
        Me.lblSirskRm.Controls.Add(Me.Label3)
        Me.lblSirskRm.Controls.Add(Me.Label10)
        Me.lblSirskRm.Controls.Add(Me.Label2)
        Me.lblSirskRm.Controls.Add(Me.Label4)
        Me.lblSirskRm.Controls.Add(Me.Label1)
        Me.lblSirskRm.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSirskRm.Location = New System.Drawing.Point(0, 0)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(788, 146)
        Me.lblSirskRm.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "～"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.AutoSize = True
        Me.lblHinRmTo.Location = New System.Drawing.Point(559, 94)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmTo.TabIndex = 18
        Me.lblHinRmTo.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.AutoSize = True
        Me.lblSoukoRm.Location = New System.Drawing.Point(634, 72)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSoukoRm.TabIndex = 18
        Me.lblSoukoRm.Text = "倉庫略名ＱＫＫＫＫＱ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(247, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(247, 94)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRmFr.TabIndex = 18
        Me.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(427, 91)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 8
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(501, 69)
        Me.txtSoukoCd.MaxLength = 14
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoRm
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSoukoCd.TabIndex = 6
        Me.txtSoukoCd.Text = "12345678901234"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(114, 69)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.Label8
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 5
        Me.txtSirskCd.Text = "12345678901234"
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(114, 91)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 7
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(244, 47)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 47)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 114)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 11
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 114)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkHaifu_Mi
        '
        Me.chkHaifu_Mi.AutoSize = True
        Me.chkHaifu_Mi.Location = New System.Drawing.Point(602, 49)
        Me.chkHaifu_Mi.Name = "chkHaifu_Mi"
        Me.chkHaifu_Mi.Size = New System.Drawing.Size(68, 17)
        Me.chkHaifu_Mi.TabIndex = 4
        Me.chkHaifu_Mi.Text = "未配賦"
        Me.chkHaifu_Mi.UseVisualStyleBackColor = True
        '
        'chkHaifu_Sumi
        '
        Me.chkHaifu_Sumi.AutoSize = True
        Me.chkHaifu_Sumi.Location = New System.Drawing.Point(507, 49)
        Me.chkHaifu_Sumi.Name = "chkHaifu_Sumi"
        Me.chkHaifu_Sumi.Size = New System.Drawing.Size(82, 17)
        Me.chkHaifu_Sumi.TabIndex = 3
        Me.chkHaifu_Sumi.Text = "配賦済み"
        Me.chkHaifu_Sumi.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 120)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(114, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(307, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(424, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "倉庫"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(37, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "仕入先"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(424, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "配賦状況"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "仕入日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "帳票種別"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 146)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 340)
        Me.spdMain.TabIndex = 0
        Me.spdMain.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.White
        Me.spdMain.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain.SetViewportLeftColumn(0, 0, 6)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 15
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", Nothing, Nothing, Nothing, "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXXXQXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXXQXXXXQXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 6).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(1, 3).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 3).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 3).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(1, 4).Value = "XXXXQXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(1, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 6).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(1, 7).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 7).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 7).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(1, 8).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 8).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 9).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 9).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 10).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 10).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 11).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 11).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 11).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 11).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 12).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 12).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 12).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 12).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 13).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 13).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 13).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 13).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 14).ParseFormatInfo = CType(c.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(1, 14).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(1, 14).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(1, 14).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "LotNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "規格・型番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "税抜額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "関税"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "諸経費"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "原価金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "原価単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "主担当者コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "仕入データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "Lot連番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "仕入先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "仕入先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "仕入日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "仕入伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = " "
        Me.spdMain_Sheet1.Columns.Get(2).Width = 110.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "Lot連番"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 86.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "仕入先コード"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 114.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "仕入先略名"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 161.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "仕入日"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "仕入伝票No"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(8).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(9).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "回収予定額"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 85.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FrozenColumnCount = 6
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'FRM_LS02_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LS02_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.lblSirskRm.ResumeLayout(False)
        Me.lblSirskRm.PerformLayout()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSirskRm As System.Windows.Forms.Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As Label
    Friend WithEvents lblHinRmFr As Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents lblHinRmTo As Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSoukoRm As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents chkHaifu_Mi As Ctl_ColorCheck
    Friend WithEvents chkHaifu_Sumi As Ctl_ColorCheck
    Friend WithEvents Label10 As Label
End Class
