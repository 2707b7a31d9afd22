<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LabelIssueForm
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
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LabelIssueForm))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblTokskRm_To = New System.Windows.Forms.Label()
        Me.txtTokskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm_Fr = New System.Windows.Forms.Label()
        Me.txtTokskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtMaisuu = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblMaisuu = New System.Windows.Forms.Label()
        Me.txtNounyuCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuSakiNm_To = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtNounyuCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuSakiNm_Fr = New System.Windows.Forms.Label()
        Me.lblSirskNm_T = New System.Windows.Forms.Label()
        Me.txtSirskCd_T = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskNm_F = New System.Windows.Forms.Label()
        Me.txtSirskCd_F = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboRow = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboCol = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboYousi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblJyuNo_Between = New System.Windows.Forms.Label()
        Me.lblJyoken = New System.Windows.Forms.Label()
        Me.rdoNounyu = New MiteRio.Ctl_ColorRadio()
        Me.rdoSirsk = New MiteRio.Ctl_ColorRadio()
        Me.rdoToksk = New MiteRio.Ctl_ColorRadio()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.chkPrintPrev = New MiteRio.Ctl_ColorCheck()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.chkTokskOnly = New MiteRio.Ctl_ColorCheck()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaisuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboYousi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlFoot.Location = New System.Drawing.Point(0, 350)
        Me.pnlFoot.Size = New System.Drawing.Size(825, 42)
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 15
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(825, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "ラベル発行"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Location = New System.Drawing.Point(0, 40)
        Me.pnl1.Size = New System.Drawing.Size(825, 306)
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_To)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_To)
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_Fr)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_Fr)
        Me.pnlHeader.Controls.Add(Me.txtMaisuu)
        Me.pnlHeader.Controls.Add(Me.lblMaisuu)
        Me.pnlHeader.Controls.Add(Me.txtNounyuCd_To)
        Me.pnlHeader.Controls.Add(Me.lblPrinter)
        Me.pnlHeader.Controls.Add(Me.lblNounyuSakiNm_To)
        Me.pnlHeader.Controls.Add(Me.cboPrinter)
        Me.pnlHeader.Controls.Add(Me.txtNounyuCd_Fr)
        Me.pnlHeader.Controls.Add(Me.lblNounyuSakiNm_Fr)
        Me.pnlHeader.Controls.Add(Me.lblSirskNm_T)
        Me.pnlHeader.Controls.Add(Me.txtSirskCd_T)
        Me.pnlHeader.Controls.Add(Me.lblSirskNm_F)
        Me.pnlHeader.Controls.Add(Me.txtSirskCd_F)
        Me.pnlHeader.Controls.Add(Me.cboRow)
        Me.pnlHeader.Controls.Add(Me.cboCol)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.Label4)
        Me.pnlHeader.Controls.Add(Me.Label3)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.cboYousi)
        Me.pnlHeader.Controls.Add(Me.lblJyuNo_Between)
        Me.pnlHeader.Controls.Add(Me.lblJyoken)
        Me.pnlHeader.Controls.Add(Me.rdoNounyu)
        Me.pnlHeader.Controls.Add(Me.rdoSirsk)
        Me.pnlHeader.Controls.Add(Me.rdoToksk)
        Me.pnlHeader.Controls.Add(Me.lblNoUsed14)
        Me.pnlHeader.Controls.Add(Me.chkPrintPrev)
        Me.pnlHeader.Controls.Add(Me.lblNoUsed01)
        Me.pnlHeader.Controls.Add(Me.lblDataCnt)
        Me.pnlHeader.Location = New System.Drawing.Point(0, -3)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(825, 308)
        Me.pnlHeader.TabIndex = 0
        '
        'lblTokskRm_To
        '
        Me.lblTokskRm_To.Location = New System.Drawing.Point(324, 76)
        Me.lblTokskRm_To.Name = "lblTokskRm_To"
        Me.lblTokskRm_To.Size = New System.Drawing.Size(149, 19)
        Me.lblTokskRm_To.TabIndex = 68
        Me.lblTokskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_To
        '
        Me.txtTokskCd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd_To.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_To.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd_To.Format = "Aa9#"
        Me.txtTokskCd_To.HighlightText = True
        Me.txtTokskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_To.Location = New System.Drawing.Point(193, 76)
        Me.txtTokskCd_To.MaxLength = 14
        Me.txtTokskCd_To.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd_To.Name = "txtTokskCd_To"
        Me.txtTokskCd_To.orgInvalidCdClear = False
        Me.txtTokskCd_To.orgLabelNm1 = Nothing
        Me.txtTokskCd_To.orgLabelNm2 = Nothing
        Me.txtTokskCd_To.orgLabelRm = Me.lblTokskRm_To
        Me.txtTokskCd_To.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_To.orgNeedValidCheck = True
        Me.txtTokskCd_To.orgNeedZaikoYou = False
        Me.txtTokskCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_To.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_To.TabIndex = 8
        Me.txtTokskCd_To.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTokskRm_Fr
        '
        Me.lblTokskRm_Fr.Location = New System.Drawing.Point(255, 51)
        Me.lblTokskRm_Fr.Name = "lblTokskRm_Fr"
        Me.lblTokskRm_Fr.Size = New System.Drawing.Size(149, 19)
        Me.lblTokskRm_Fr.TabIndex = 67
        Me.lblTokskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_Fr
        '
        Me.txtTokskCd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd_Fr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_Fr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd_Fr.Format = "Aa9#"
        Me.txtTokskCd_Fr.HighlightText = True
        Me.txtTokskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_Fr.Location = New System.Drawing.Point(122, 51)
        Me.txtTokskCd_Fr.MaxLength = 14
        Me.txtTokskCd_Fr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd_Fr.Name = "txtTokskCd_Fr"
        Me.txtTokskCd_Fr.orgInvalidCdClear = False
        Me.txtTokskCd_Fr.orgLabelNm1 = Nothing
        Me.txtTokskCd_Fr.orgLabelNm2 = Nothing
        Me.txtTokskCd_Fr.orgLabelRm = Me.lblTokskRm_Fr
        Me.txtTokskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_Fr.orgNeedValidCheck = True
        Me.txtTokskCd_Fr.orgNeedZaikoYou = False
        Me.txtTokskCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_Fr.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_Fr.TabIndex = 7
        Me.txtTokskCd_Fr.Text = "XXXXXXXXXXXXXQ"
        '
        'txtMaisuu
        '
        Me.txtMaisuu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtMaisuu.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtMaisuu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMaisuu.DropDown.AllowDrop = False
        Me.txtMaisuu.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtMaisuu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtMaisuu.HighlightText = True
        Me.txtMaisuu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMaisuu.Location = New System.Drawing.Point(85, 108)
        Me.txtMaisuu.MaxLength = 3
        Me.txtMaisuu.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtMaisuu.Name = "txtMaisuu"
        Me.txtMaisuu.Size = New System.Drawing.Size(37, 19)
        Me.txtMaisuu.TabIndex = 9
        Me.txtMaisuu.Text = "XXX"
        '
        'lblMaisuu
        '
        Me.lblMaisuu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMaisuu.ForeColor = System.Drawing.Color.Black
        Me.lblMaisuu.Location = New System.Drawing.Point(26, 108)
        Me.lblMaisuu.Name = "lblMaisuu"
        Me.lblMaisuu.Size = New System.Drawing.Size(63, 19)
        Me.lblMaisuu.TabIndex = 66
        Me.lblMaisuu.Text = "枚数"
        Me.lblMaisuu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCd_To
        '
        Me.txtNounyuCd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNounyuCd_To.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNounyuCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd_To.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNounyuCd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNounyuCd_To.Format = "Aa9#"
        Me.txtNounyuCd_To.HighlightText = True
        Me.txtNounyuCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd_To.Location = New System.Drawing.Point(193, 76)
        Me.txtNounyuCd_To.MaxLength = 14
        Me.txtNounyuCd_To.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNounyuCd_To.Name = "txtNounyuCd_To"
        Me.txtNounyuCd_To.orgInvalidCdClear = False
        Me.txtNounyuCd_To.orgLabelNm1 = Nothing
        Me.txtNounyuCd_To.orgLabelNm2 = Nothing
        Me.txtNounyuCd_To.orgLabelRm = Me.lblNounyuSakiNm_To
        Me.txtNounyuCd_To.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd_To.orgNeedValidCheck = True
        Me.txtNounyuCd_To.orgNeedZaikoYou = False
        Me.txtNounyuCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtNounyuCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd_To.Size = New System.Drawing.Size(127, 19)
        Me.txtNounyuCd_To.TabIndex = 4
        Me.txtNounyuCd_To.Text = "XXXXXXXXXXXXXQ"
        '
        'lblNounyuSakiNm_To
        '
        Me.lblNounyuSakiNm_To.Location = New System.Drawing.Point(326, 76)
        Me.lblNounyuSakiNm_To.Name = "lblNounyuSakiNm_To"
        Me.lblNounyuSakiNm_To.Size = New System.Drawing.Size(147, 19)
        Me.lblNounyuSakiNm_To.TabIndex = 63
        Me.lblNounyuSakiNm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuSakiNm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(26, 270)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(96, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(122, 270)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 14
        '
        'txtNounyuCd_Fr
        '
        Me.txtNounyuCd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNounyuCd_Fr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNounyuCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd_Fr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNounyuCd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNounyuCd_Fr.Format = "Aa9#"
        Me.txtNounyuCd_Fr.HighlightText = True
        Me.txtNounyuCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd_Fr.Location = New System.Drawing.Point(122, 51)
        Me.txtNounyuCd_Fr.MaxLength = 14
        Me.txtNounyuCd_Fr.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNounyuCd_Fr.Name = "txtNounyuCd_Fr"
        Me.txtNounyuCd_Fr.orgInvalidCdClear = False
        Me.txtNounyuCd_Fr.orgLabelNm1 = Nothing
        Me.txtNounyuCd_Fr.orgLabelNm2 = Nothing
        Me.txtNounyuCd_Fr.orgLabelRm = Me.lblNounyuSakiNm_Fr
        Me.txtNounyuCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd_Fr.orgNeedValidCheck = True
        Me.txtNounyuCd_Fr.orgNeedZaikoYou = False
        Me.txtNounyuCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtNounyuCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd_Fr.Size = New System.Drawing.Size(127, 19)
        Me.txtNounyuCd_Fr.TabIndex = 3
        Me.txtNounyuCd_Fr.Text = "XXXXXXXXXXXXXQ"
        '
        'lblNounyuSakiNm_Fr
        '
        Me.lblNounyuSakiNm_Fr.Location = New System.Drawing.Point(257, 51)
        Me.lblNounyuSakiNm_Fr.Name = "lblNounyuSakiNm_Fr"
        Me.lblNounyuSakiNm_Fr.Size = New System.Drawing.Size(147, 19)
        Me.lblNounyuSakiNm_Fr.TabIndex = 61
        Me.lblNounyuSakiNm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuSakiNm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskNm_T
        '
        Me.lblSirskNm_T.Location = New System.Drawing.Point(326, 76)
        Me.lblSirskNm_T.Name = "lblSirskNm_T"
        Me.lblSirskNm_T.Size = New System.Drawing.Size(149, 19)
        Me.lblSirskNm_T.TabIndex = 58
        Me.lblSirskNm_T.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskCd_T
        '
        Me.txtSirskCd_T.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskCd_T.AllowSpace = CType(1, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskCd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd_T.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskCd_T.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd_T.Format = "Aa9#"
        Me.txtSirskCd_T.HighlightText = True
        Me.txtSirskCd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd_T.Location = New System.Drawing.Point(193, 76)
        Me.txtSirskCd_T.MaxLength = 14
        Me.txtSirskCd_T.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskCd_T.Name = "txtSirskCd_T"
        Me.txtSirskCd_T.orgInvalidCdClear = False
        Me.txtSirskCd_T.orgLabelNm1 = Nothing
        Me.txtSirskCd_T.orgLabelNm2 = Nothing
        Me.txtSirskCd_T.orgLabelRm = Me.lblSirskNm_T
        Me.txtSirskCd_T.orgNeedKeyDownSansyo = True
        Me.txtSirskCd_T.orgNeedValidCheck = True
        Me.txtSirskCd_T.orgNeedZaikoYou = False
        Me.txtSirskCd_T.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd_T.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd_T.Size = New System.Drawing.Size(127, 19)
        Me.txtSirskCd_T.TabIndex = 6
        Me.txtSirskCd_T.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSirskNm_F
        '
        Me.lblSirskNm_F.Location = New System.Drawing.Point(257, 51)
        Me.lblSirskNm_F.Name = "lblSirskNm_F"
        Me.lblSirskNm_F.Size = New System.Drawing.Size(149, 19)
        Me.lblSirskNm_F.TabIndex = 57
        Me.lblSirskNm_F.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskCd_F
        '
        Me.txtSirskCd_F.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSirskCd_F.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtSirskCd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd_F.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSirskCd_F.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSirskCd_F.Format = "Aa9#"
        Me.txtSirskCd_F.HighlightText = True
        Me.txtSirskCd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd_F.Location = New System.Drawing.Point(122, 51)
        Me.txtSirskCd_F.MaxLength = 14
        Me.txtSirskCd_F.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSirskCd_F.Name = "txtSirskCd_F"
        Me.txtSirskCd_F.orgInvalidCdClear = False
        Me.txtSirskCd_F.orgLabelNm1 = Nothing
        Me.txtSirskCd_F.orgLabelNm2 = Nothing
        Me.txtSirskCd_F.orgLabelRm = Me.lblSirskNm_F
        Me.txtSirskCd_F.orgNeedKeyDownSansyo = True
        Me.txtSirskCd_F.orgNeedValidCheck = True
        Me.txtSirskCd_F.orgNeedZaikoYou = False
        Me.txtSirskCd_F.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd_F.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd_F.Size = New System.Drawing.Size(127, 19)
        Me.txtSirskCd_F.TabIndex = 5
        Me.txtSirskCd_F.Text = "XXXXXXXXXXXXXQ"
        '
        'cboRow
        '
        Me.cboRow.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboRow.DropDown.AllowResize = False
        Me.cboRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboRow.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "1"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "2"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboRow.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboRow.ListHeaderPane.Visible = False
        Me.cboRow.Location = New System.Drawing.Point(224, 238)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboRow.Size = New System.Drawing.Size(56, 19)
        Me.cboRow.TabIndex = 13
        '
        'cboCol
        '
        Me.cboCol.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboCol.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboCol.DropDown.AllowResize = False
        Me.cboCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCol.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboCol.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "1"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "2"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboCol.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboCol.ListHeaderPane.Visible = False
        Me.cboCol.Location = New System.Drawing.Point(144, 238)
        Me.cboCol.Name = "cboCol"
        Me.cboCol.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboCol.Size = New System.Drawing.Size(56, 19)
        Me.cboCol.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(200, 241)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "横"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(125, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "縦"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(26, 238)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 19)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "印刷開始位置"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(26, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "用紙選択"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboYousi
        '
        Me.cboYousi.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboYousi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboYousi.DropDown.AllowResize = False
        Me.cboYousi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYousi.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboYousi.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem5.Value = "6×2"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "7×3"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        Me.cboYousi.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem5, ListItem6})
        Me.cboYousi.ListHeaderPane.Visible = False
        Me.cboYousi.Location = New System.Drawing.Point(122, 205)
        Me.cboYousi.Name = "cboYousi"
        Me.cboYousi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboYousi.Size = New System.Drawing.Size(158, 19)
        Me.cboYousi.TabIndex = 11
        '
        'lblJyuNo_Between
        '
        Me.lblJyuNo_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblJyuNo_Between.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Between.Location = New System.Drawing.Point(161, 76)
        Me.lblJyuNo_Between.Name = "lblJyuNo_Between"
        Me.lblJyuNo_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblJyuNo_Between.TabIndex = 46
        Me.lblJyuNo_Between.Text = "～"
        Me.lblJyuNo_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyoken
        '
        Me.lblJyoken.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyoken.ForeColor = System.Drawing.Color.Black
        Me.lblJyoken.Location = New System.Drawing.Point(26, 51)
        Me.lblJyoken.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyoken.Name = "lblJyoken"
        Me.lblJyoken.Size = New System.Drawing.Size(96, 19)
        Me.lblJyoken.TabIndex = 43
        Me.lblJyoken.Text = "得意先"
        Me.lblJyoken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoNounyu
        '
        Me.rdoNounyu.Location = New System.Drawing.Point(325, 30)
        Me.rdoNounyu.Name = "rdoNounyu"
        Me.rdoNounyu.Size = New System.Drawing.Size(130, 18)
        Me.rdoNounyu.TabIndex = 2
        Me.rdoNounyu.Text = "納入先ラベル"
        Me.rdoNounyu.UseVisualStyleBackColor = True
        '
        'rdoSirsk
        '
        Me.rdoSirsk.Location = New System.Drawing.Point(185, 30)
        Me.rdoSirsk.Name = "rdoSirsk"
        Me.rdoSirsk.Size = New System.Drawing.Size(130, 18)
        Me.rdoSirsk.TabIndex = 1
        Me.rdoSirsk.Text = "仕入先ラベル"
        Me.rdoSirsk.UseVisualStyleBackColor = True
        '
        'rdoToksk
        '
        Me.rdoToksk.Checked = True
        Me.rdoToksk.Location = New System.Drawing.Point(45, 30)
        Me.rdoToksk.Name = "rdoToksk"
        Me.rdoToksk.Size = New System.Drawing.Size(130, 18)
        Me.rdoToksk.TabIndex = 0
        Me.rdoToksk.TabStop = True
        Me.rdoToksk.Text = "得意先ラベル"
        Me.rdoToksk.UseVisualStyleBackColor = True
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(11, 138)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'chkPrintPrev
        '
        Me.chkPrintPrev.Location = New System.Drawing.Point(29, 164)
        Me.chkPrintPrev.Name = "chkPrintPrev"
        Me.chkPrintPrev.Size = New System.Drawing.Size(152, 19)
        Me.chkPrintPrev.TabIndex = 10
        Me.chkPrintPrev.Text = "印刷プレビュー表示"
        Me.chkPrintPrev.UseVisualStyleBackColor = True
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(11, 13)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed01.TabIndex = 28
        Me.lblNoUsed01.Text = "出力条件"
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(26, 71)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 0
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkTokskOnly
        '
        Me.chkTokskOnly.Checked = True
        Me.chkTokskOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTokskOnly.Location = New System.Drawing.Point(29, 372)
        Me.chkTokskOnly.Name = "chkTokskOnly"
        Me.chkTokskOnly.Size = New System.Drawing.Size(338, 19)
        Me.chkTokskOnly.TabIndex = 69
        Me.chkTokskOnly.Text = "納入先を考慮しない"
        Me.chkTokskOnly.UseVisualStyleBackColor = True
        Me.chkTokskOnly.Visible = False
        '
        'XlsxReport1
        '
        '
        'GcShortcut1
        '
        '
        'LabelIssueForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(825, 392)
        Me.Controls.Add(Me.chkTokskOnly)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_ML61_001"
        Me.Text = "ラベル"
        Me.Controls.SetChildIndex(Me.chkTokskOnly, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaisuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboYousi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents rdoSirsk As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoToksk As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents chkPrintPrev As Ctl_ColorCheck
    Friend WithEvents rdoNounyu As Ctl_ColorRadio
    Friend WithEvents lblJyuNo_Between As System.Windows.Forms.Label
    Friend WithEvents lblJyoken As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboYousi As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboRow As Ctl_GcColorCombo
    Friend WithEvents cboCol As Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm_T As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd_T As Ctl_GcCdBox
    Friend WithEvents lblSirskNm_F As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd_F As Ctl_GcCdBox
    Friend WithEvents txtNounyuCd_Fr As Ctl_GcCdBox
    Friend WithEvents lblNounyuSakiNm_Fr As System.Windows.Forms.Label
    Friend WithEvents lblNounyuSakiNm_To As System.Windows.Forms.Label
    Friend WithEvents txtMaisuu As Ctl_GcColorText
    Friend WithEvents lblMaisuu As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm_To As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_To As Ctl_GcCdBox
    Friend WithEvents lblTokskRm_Fr As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_Fr As Ctl_GcCdBox
    Friend WithEvents txtNounyuCd_To As Ctl_GcCdBox
    Friend WithEvents chkTokskOnly As Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
