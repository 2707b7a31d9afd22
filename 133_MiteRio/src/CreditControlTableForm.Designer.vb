Partial Class CreditControlTableForm
    Inherits MiteRio.FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem13 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem14 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem9 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem15 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem10 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem16 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreditControlTableForm))
        Me.chkPrintPrev = New MiteRio.Ctl_ColorCheck()
        Me.lblJyoken = New System.Windows.Forms.Label()
        Me.lblJyuNo_Between = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.txtSeqskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRm_Fr = New System.Windows.Forms.Label()
        Me.txtSeqskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRm_To = New System.Windows.Forms.Label()
        Me.txtDenDay = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboSyutuType = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ChkYosin_Zero = New MiteRio.Ctl_ColorCheck()
        Me.ChkSai_Zero = New MiteRio.Ctl_ColorCheck()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnKijitu = New System.Windows.Forms.Button()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokuKbn5Nm = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokuKbn4Nm = New System.Windows.Forms.Label()
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokuKbn3Nm = New System.Windows.Forms.Label()
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokuKbn2Nm = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokuKbn1Nm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.GrpTudo = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTegDay = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GrpKotei = New System.Windows.Forms.GroupBox()
        Me.GrpPrint = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BusinessCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSyutuType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTudo.SuspendLayout()
        CType(Me.txtTegDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpKotei.SuspendLayout()
        Me.GrpPrint.SuspendLayout()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlFoot.Location = New System.Drawing.Point(0, 389)
        Me.pnlFoot.Size = New System.Drawing.Size(786, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(786, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Size = New System.Drawing.Size(468, 34)
        Me.lblFrmTitle.Text = "与信管理表"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.GrpTudo)
        Me.pnl1.Controls.Add(Me.GrpKotei)
        Me.pnl1.Controls.Add(Me.GrpPrint)
        Me.pnl1.Location = New System.Drawing.Point(0, 37)
        Me.pnl1.Size = New System.Drawing.Size(779, 347)
        '
        'chkPrintPrev
        '
        Me.chkPrintPrev.Location = New System.Drawing.Point(19, 19)
        Me.chkPrintPrev.Name = "chkPrintPrev"
        Me.chkPrintPrev.Size = New System.Drawing.Size(152, 19)
        Me.chkPrintPrev.TabIndex = 1
        Me.chkPrintPrev.Text = "印刷プレビュー表示"
        Me.chkPrintPrev.UseVisualStyleBackColor = True
        '
        'lblJyoken
        '
        Me.lblJyoken.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyoken.ForeColor = System.Drawing.Color.Black
        Me.lblJyoken.Location = New System.Drawing.Point(16, 86)
        Me.lblJyoken.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyoken.Name = "lblJyoken"
        Me.lblJyoken.Size = New System.Drawing.Size(93, 19)
        Me.lblJyoken.TabIndex = 43
        Me.lblJyoken.Text = "請求先"
        Me.lblJyoken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyuNo_Between
        '
        Me.lblJyuNo_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblJyuNo_Between.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Between.Location = New System.Drawing.Point(397, 86)
        Me.lblJyuNo_Between.Name = "lblJyuNo_Between"
        Me.lblJyuNo_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblJyuNo_Between.TabIndex = 46
        Me.lblJyuNo_Between.Text = "～"
        Me.lblJyuNo_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(112, 41)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter.TabIndex = 2
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(16, 41)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(96, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSeqskCd_Fr
        '
        Me.txtSeqskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSeqskCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSeqskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSeqskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCd_Fr.Format = "Aa9#"
        Me.txtSeqskCd_Fr.HighlightText = True
        Me.txtSeqskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd_Fr.Location = New System.Drawing.Point(109, 86)
        Me.txtSeqskCd_Fr.MaxLength = 14
        Me.txtSeqskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd_Fr.Name = "txtSeqskCd_Fr"
        Me.txtSeqskCd_Fr.orgInvalidCdClear = False
        Me.txtSeqskCd_Fr.orgLabelNm1 = Nothing
        Me.txtSeqskCd_Fr.orgLabelNm2 = Nothing
        Me.txtSeqskCd_Fr.orgLabelRm = Me.lblSeqskRm_Fr
        Me.txtSeqskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtSeqskCd_Fr.orgNeedValidCheck = True
        Me.txtSeqskCd_Fr.orgNeedZaikoYou = False
        Me.txtSeqskCd_Fr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtSeqskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd_Fr.Size = New System.Drawing.Size(127, 19)
        Me.txtSeqskCd_Fr.TabIndex = 5
        Me.txtSeqskCd_Fr.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSeqskRm_Fr
        '
        Me.lblSeqskRm_Fr.Location = New System.Drawing.Point(242, 86)
        Me.lblSeqskRm_Fr.Name = "lblSeqskRm_Fr"
        Me.lblSeqskRm_Fr.Size = New System.Drawing.Size(149, 19)
        Me.lblSeqskRm_Fr.TabIndex = 67
        Me.lblSeqskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeqskCd_To
        '
        Me.txtSeqskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSeqskCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSeqskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtSeqskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtSeqskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCd_To.Format = "Aa9#"
        Me.txtSeqskCd_To.HighlightText = True
        Me.txtSeqskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd_To.Location = New System.Drawing.Point(436, 86)
        Me.txtSeqskCd_To.MaxLength = 14
        Me.txtSeqskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd_To.Name = "txtSeqskCd_To"
        Me.txtSeqskCd_To.orgInvalidCdClear = False
        Me.txtSeqskCd_To.orgLabelNm1 = Nothing
        Me.txtSeqskCd_To.orgLabelNm2 = Nothing
        Me.txtSeqskCd_To.orgLabelRm = Me.lblSeqskRm_To
        Me.txtSeqskCd_To.orgNeedKeyDownSansyo = True
        Me.txtSeqskCd_To.orgNeedValidCheck = True
        Me.txtSeqskCd_To.orgNeedZaikoYou = False
        Me.txtSeqskCd_To.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtSeqskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd_To.Size = New System.Drawing.Size(127, 19)
        Me.txtSeqskCd_To.TabIndex = 6
        Me.txtSeqskCd_To.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSeqskRm_To
        '
        Me.lblSeqskRm_To.Location = New System.Drawing.Point(567, 86)
        Me.lblSeqskRm_To.Name = "lblSeqskRm_To"
        Me.lblSeqskRm_To.Size = New System.Drawing.Size(149, 19)
        Me.lblSeqskRm_To.TabIndex = 68
        Me.lblSeqskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenDay
        '
        Me.txtDenDay.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDenDay.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenDay.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenDay.HighlightText = GrapeCity.Win.Editors.HighlightText.Field
        Me.txtDenDay.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenDay.Location = New System.Drawing.Point(109, 40)
        Me.txtDenDay.Name = "txtDenDay"
        Me.txtDenDay.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Default]
        Me.txtDenDay.orgMaxValue = "9999/12/31"
        Me.txtDenDay.orgMinValue = "0001/01/01"
        Me.txtDenDay.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenDay.Size = New System.Drawing.Size(120, 19)
        Me.txtDenDay.TabIndex = 3
        Me.txtDenDay.Value = New Date(2010, 6, 25, 11, 44, 46, 0)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 19)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "伝票日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSyutuType
        '
        Me.cboSyutuType.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboSyutuType.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSyutuType.DropDown.AllowResize = False
        Me.cboSyutuType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyutuType.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSyutuType.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem13.Value = "手形管理"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem13})
        ListItem7.Tag = "0"
        SubItem14.Value = "債権債務管理"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem14})
        ListItem8.Tag = "1"
        Me.cboSyutuType.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem7, ListItem8})
        Me.cboSyutuType.ListHeaderPane.Visible = False
        Me.cboSyutuType.Location = New System.Drawing.Point(171, 17)
        Me.cboSyutuType.Name = "cboSyutuType"
        Me.cboSyutuType.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSyutuType.Size = New System.Drawing.Size(221, 19)
        Me.cboSyutuType.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 17)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 19)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "帳票出力タイプ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkYosin_Zero
        '
        Me.ChkYosin_Zero.AutoSize = True
        Me.ChkYosin_Zero.Location = New System.Drawing.Point(174, 19)
        Me.ChkYosin_Zero.Name = "ChkYosin_Zero"
        Me.ChkYosin_Zero.Size = New System.Drawing.Size(103, 17)
        Me.ChkYosin_Zero.TabIndex = 1
        Me.ChkYosin_Zero.Text = "全て0は除外"
        Me.ChkYosin_Zero.UseVisualStyleBackColor = True
        '
        'ChkSai_Zero
        '
        Me.ChkSai_Zero.AutoSize = True
        Me.ChkSai_Zero.Location = New System.Drawing.Point(174, 42)
        Me.ChkSai_Zero.Name = "ChkSai_Zero"
        Me.ChkSai_Zero.Size = New System.Drawing.Size(103, 17)
        Me.ChkSai_Zero.TabIndex = 2
        Me.ChkSai_Zero.Text = "全て0は除外"
        Me.ChkSai_Zero.UseVisualStyleBackColor = True
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem15.Value = "調整税出力"
        ListItem9.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem15})
        ListItem9.Tag = "0"
        SubItem16.Value = "一括税出力"
        ListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem16})
        ListItem10.Tag = "1"
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem9, ListItem10})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(171, 63)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(221, 19)
        Me.cboZeiSyutuHou.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(16, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 19)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "請求時一括税出力法"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(16, 17)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 19)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "与信限度欄表示"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 40)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(155, 19)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "債権債務欄表示"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKijitu
        '
        Me.btnKijitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKijitu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKijitu.ForeColor = System.Drawing.Color.White
        Me.btnKijitu.Location = New System.Drawing.Point(436, 13)
        Me.btnKijitu.Name = "btnKijitu"
        Me.btnKijitu.Size = New System.Drawing.Size(133, 27)
        Me.btnKijitu.TabIndex = 2
        Me.btnKijitu.Text = "期日変換登録"
        Me.btnKijitu.UseVisualStyleBackColor = False
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.Location = New System.Drawing.Point(631, 129)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 11
        Me.txtTokskKbn5.Text = "K"
        '
        'lblTokuKbn5Nm
        '
        Me.lblTokuKbn5Nm.Location = New System.Drawing.Point(548, 129)
        Me.lblTokuKbn5Nm.Name = "lblTokuKbn5Nm"
        Me.lblTokuKbn5Nm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokuKbn5Nm.TabIndex = 80
        Me.lblTokuKbn5Nm.Text = "ＫＫＫＫＱ"
        Me.lblTokuKbn5Nm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.Location = New System.Drawing.Point(522, 129)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 10
        Me.txtTokskKbn4.Text = "K"
        '
        'lblTokuKbn4Nm
        '
        Me.lblTokuKbn4Nm.Location = New System.Drawing.Point(439, 129)
        Me.lblTokuKbn4Nm.Name = "lblTokuKbn4Nm"
        Me.lblTokuKbn4Nm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokuKbn4Nm.TabIndex = 78
        Me.lblTokuKbn4Nm.Text = "ＫＫＫＫＱ"
        Me.lblTokuKbn4Nm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.Location = New System.Drawing.Point(413, 129)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 9
        Me.txtTokskKbn3.Text = "K"
        '
        'lblTokuKbn3Nm
        '
        Me.lblTokuKbn3Nm.Location = New System.Drawing.Point(330, 130)
        Me.lblTokuKbn3Nm.Name = "lblTokuKbn3Nm"
        Me.lblTokuKbn3Nm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokuKbn3Nm.TabIndex = 76
        Me.lblTokuKbn3Nm.Text = "ＫＫＫＫＱ"
        Me.lblTokuKbn3Nm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.Location = New System.Drawing.Point(304, 130)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 8
        Me.txtTokskKbn2.Text = "K"
        '
        'lblTokuKbn2Nm
        '
        Me.lblTokuKbn2Nm.Location = New System.Drawing.Point(221, 130)
        Me.lblTokuKbn2Nm.Name = "lblTokuKbn2Nm"
        Me.lblTokuKbn2Nm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokuKbn2Nm.TabIndex = 74
        Me.lblTokuKbn2Nm.Text = "ＫＫＫＫＱ"
        Me.lblTokuKbn2Nm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.Location = New System.Drawing.Point(195, 130)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 7
        Me.txtTokskKbn1.Text = "K"
        '
        'lblTokuKbn1Nm
        '
        Me.lblTokuKbn1Nm.Location = New System.Drawing.Point(112, 129)
        Me.lblTokuKbn1Nm.Name = "lblTokuKbn1Nm"
        Me.lblTokuKbn1Nm.Size = New System.Drawing.Size(77, 19)
        Me.lblTokuKbn1Nm.TabIndex = 72
        Me.lblTokuKbn1Nm.Text = "ＫＫＫＫＱ"
        Me.lblTokuKbn1Nm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 130)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "得意先区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'GrpTudo
        '
        Me.GrpTudo.Controls.Add(Me.Label10)
        Me.GrpTudo.Controls.Add(Me.BusinessCombo)
        Me.GrpTudo.Controls.Add(Me.Label9)
        Me.GrpTudo.Controls.Add(Me.Label8)
        Me.GrpTudo.Controls.Add(Me.txtTegDay)
        Me.GrpTudo.Controls.Add(Me.Label7)
        Me.GrpTudo.Controls.Add(Me.cboSyutuType)
        Me.GrpTudo.Controls.Add(Me.Label5)
        Me.GrpTudo.Controls.Add(Me.Label1)
        Me.GrpTudo.Controls.Add(Me.txtDenDay)
        Me.GrpTudo.Controls.Add(Me.txtTokskKbn5)
        Me.GrpTudo.Controls.Add(Me.btnKijitu)
        Me.GrpTudo.Controls.Add(Me.lblTokuKbn5Nm)
        Me.GrpTudo.Controls.Add(Me.lblJyoken)
        Me.GrpTudo.Controls.Add(Me.txtTokskKbn4)
        Me.GrpTudo.Controls.Add(Me.txtSeqskCd_Fr)
        Me.GrpTudo.Controls.Add(Me.lblTokuKbn4Nm)
        Me.GrpTudo.Controls.Add(Me.lblSeqskRm_Fr)
        Me.GrpTudo.Controls.Add(Me.txtTokskKbn3)
        Me.GrpTudo.Controls.Add(Me.lblJyuNo_Between)
        Me.GrpTudo.Controls.Add(Me.lblTokuKbn3Nm)
        Me.GrpTudo.Controls.Add(Me.txtSeqskCd_To)
        Me.GrpTudo.Controls.Add(Me.txtTokskKbn2)
        Me.GrpTudo.Controls.Add(Me.lblSeqskRm_To)
        Me.GrpTudo.Controls.Add(Me.lblTokuKbn2Nm)
        Me.GrpTudo.Controls.Add(Me.Label2)
        Me.GrpTudo.Controls.Add(Me.txtTokskKbn1)
        Me.GrpTudo.Controls.Add(Me.lblTokuKbn1Nm)
        Me.GrpTudo.Location = New System.Drawing.Point(3, 3)
        Me.GrpTudo.Name = "GrpTudo"
        Me.GrpTudo.Size = New System.Drawing.Size(773, 161)
        Me.GrpTudo.TabIndex = 1
        Me.GrpTudo.TabStop = False
        Me.GrpTudo.Text = "都度指定"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(235, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 97
        Me.Label9.Text = "以降"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(235, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "以前"
        '
        'txtTegDay
        '
        Me.txtTegDay.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTegDay.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTegDay.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTegDay.HighlightText = GrapeCity.Win.Editors.HighlightText.Field
        Me.txtTegDay.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTegDay.Location = New System.Drawing.Point(109, 63)
        Me.txtTegDay.Name = "txtTegDay"
        Me.txtTegDay.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Default]
        Me.txtTegDay.orgMaxValue = "9999/12/31"
        Me.txtTegDay.orgMinValue = "0001/01/01"
        Me.txtTegDay.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTegDay.Size = New System.Drawing.Size(120, 19)
        Me.txtTegDay.TabIndex = 4
        Me.txtTegDay.Value = New Date(2010, 6, 25, 11, 44, 46, 0)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(16, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 19)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "手形期日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrpKotei
        '
        Me.GrpKotei.Controls.Add(Me.ChkYosin_Zero)
        Me.GrpKotei.Controls.Add(Me.Label3)
        Me.GrpKotei.Controls.Add(Me.ChkSai_Zero)
        Me.GrpKotei.Controls.Add(Me.Label4)
        Me.GrpKotei.Controls.Add(Me.cboZeiSyutuHou)
        Me.GrpKotei.Controls.Add(Me.Label6)
        Me.GrpKotei.Location = New System.Drawing.Point(3, 170)
        Me.GrpKotei.Name = "GrpKotei"
        Me.GrpKotei.Size = New System.Drawing.Size(773, 93)
        Me.GrpKotei.TabIndex = 2
        Me.GrpKotei.TabStop = False
        Me.GrpKotei.Text = "固定条件"
        '
        'GrpPrint
        '
        Me.GrpPrint.Controls.Add(Me.lblPrinter)
        Me.GrpPrint.Controls.Add(Me.chkPrintPrev)
        Me.GrpPrint.Controls.Add(Me.cboPrinter)
        Me.GrpPrint.Location = New System.Drawing.Point(3, 269)
        Me.GrpPrint.Name = "GrpPrint"
        Me.GrpPrint.Size = New System.Drawing.Size(773, 68)
        Me.GrpPrint.TabIndex = 3
        Me.GrpPrint.TabStop = False
        Me.GrpPrint.Text = "印刷設定"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(16, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 19)
        Me.Label10.TabIndex = 217
        Me.Label10.Text = "請求先の事業所"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(142, 108)
        Me.BusinessCombo.Name = "BusinessCombo"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(126, 19)
        Me.BusinessCombo.TabIndex = 7
        '
        'CreditControlTableForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(786, 431)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_LU52_001"
        Me.Text = "与信管理表"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSyutuType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTudo.ResumeLayout(False)
        Me.GrpTudo.PerformLayout()
        CType(Me.txtTegDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpKotei.ResumeLayout(False)
        Me.GrpKotei.PerformLayout()
        Me.GrpPrint.ResumeLayout(False)
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
