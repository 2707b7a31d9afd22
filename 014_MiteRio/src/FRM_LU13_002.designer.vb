<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU13_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU13_002))
        Me.pnlFoot = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.grpJoken1 = New System.Windows.Forms.GroupBox
        Me.pnlJoken1 = New System.Windows.Forms.Panel
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtKakuteuYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblSeqskRm_To = New System.Windows.Forms.Label
        Me.txtSeqskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRm_Fr = New System.Windows.Forms.Label
        Me.txtSeqskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpJoken2 = New System.Windows.Forms.GroupBox
        Me.pnlJoken2 = New System.Windows.Forms.Panel
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn5 = New System.Windows.Forms.Label
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn4 = New System.Windows.Forms.Label
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn2 = New System.Windows.Forms.Label
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTokskKbn3 = New System.Windows.Forms.Label
        Me.lblTanRm = New System.Windows.Forms.Label
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblTokskBnrRm = New System.Windows.Forms.Label
        Me.txtTokskBnr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlSimeType = New System.Windows.Forms.Panel
        Me.radSimeType_Tuki = New MiteRio.Ctl_ColorRadio
        Me.radSimeType_Syuu = New MiteRio.Ctl_ColorRadio
        Me.lblSimeType_Title = New System.Windows.Forms.Label
        Me.grpKekka = New System.Windows.Forms.GroupBox
        Me.pnlKekka_Spd = New System.Windows.Forms.Panel
        Me.spd1 = New FarPoint.Win.Spread.FpSpread
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView
        Me.pnlKekka_Btn = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.grpJoken1.SuspendLayout()
        Me.pnlJoken1.SuspendLayout()
        CType(Me.txtKakuteuYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken2.SuspendLayout()
        Me.pnlJoken2.SuspendLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSimeType.SuspendLayout()
        Me.grpKekka.SuspendLayout()
        Me.pnlKekka_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKekka_Btn.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.btnClose)
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 583)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(937, 35)
        Me.pnlFoot.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(808, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(117, 25)
        Me.btnClose.TabIndex = 39
        Me.btnClose.Text = "閉じる(Esc)"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'grpJoken1
        '
        Me.grpJoken1.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken1.Controls.Add(Me.pnlJoken1)
        Me.grpJoken1.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.grpJoken1.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(937, 62)
        Me.grpJoken1.TabIndex = 1
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "検索条件"
        '
        'pnlJoken1
        '
        Me.pnlJoken1.Controls.Add(Me.btnSearch)
        Me.pnlJoken1.Controls.Add(Me.txtKakuteuYmd)
        Me.pnlJoken1.Controls.Add(Me.Label17)
        Me.pnlJoken1.Controls.Add(Me.Label4)
        Me.pnlJoken1.Controls.Add(Me.lblSeqskRm_To)
        Me.pnlJoken1.Controls.Add(Me.txtSeqskCd_To)
        Me.pnlJoken1.Controls.Add(Me.lblSeqskRm_Fr)
        Me.pnlJoken1.Controls.Add(Me.txtSeqskCd_Fr)
        Me.pnlJoken1.Controls.Add(Me.Label1)
        Me.pnlJoken1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken1.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken1.Name = "pnlJoken1"
        Me.pnlJoken1.Size = New System.Drawing.Size(931, 43)
        Me.pnlJoken1.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(805, 14)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(117, 25)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtKakuteuYmd
        '
        Me.txtKakuteuYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKakuteuYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKakuteuYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKakuteuYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKakuteuYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtKakuteuYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKakuteuYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKakuteuYmd.Location = New System.Drawing.Point(131, 21)
        Me.txtKakuteuYmd.Name = "txtKakuteuYmd"
        Me.txtKakuteuYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtKakuteuYmd.orgMaxValue = "9999/12/31"
        Me.txtKakuteuYmd.orgMinValue = "0001/01/01"
        Me.txtKakuteuYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKakuteuYmd.Size = New System.Drawing.Size(95, 19)
        Me.txtKakuteuYmd.TabIndex = 2
        Me.txtKakuteuYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(0, 21)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 18)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "最終請求確定日"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(373, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 19)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeqskRm_To
        '
        Me.lblSeqskRm_To.BackColor = System.Drawing.Color.Transparent
        Me.lblSeqskRm_To.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskRm_To.Location = New System.Drawing.Point(524, 1)
        Me.lblSeqskRm_To.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskRm_To.Name = "lblSeqskRm_To"
        Me.lblSeqskRm_To.Size = New System.Drawing.Size(150, 19)
        Me.lblSeqskRm_To.TabIndex = 35
        Me.lblSeqskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeqskCd_To
        '
        Me.txtSeqskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeqskCd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeqskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtSeqskCd_To.Format = "Aa9#"
        Me.txtSeqskCd_To.HighlightText = True
        Me.txtSeqskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd_To.Location = New System.Drawing.Point(400, 1)
        Me.txtSeqskCd_To.MaxLength = 14
        Me.txtSeqskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd_To.Name = "txtSeqskCd_To"
        Me.txtSeqskCd_To.orgInvalidCdClear = True
        Me.txtSeqskCd_To.orgLabelNm1 = Nothing
        Me.txtSeqskCd_To.orgLabelNm2 = Nothing
        Me.txtSeqskCd_To.orgLabelRm = Me.lblSeqskRm_To
        Me.txtSeqskCd_To.orgNeedKeyDownSansyo = True
        Me.txtSeqskCd_To.orgNeedValidCheck = True
        Me.txtSeqskCd_To.orgNeedZaikoYou = False
        Me.txtSeqskCd_To.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd_To.Size = New System.Drawing.Size(125, 19)
        Me.txtSeqskCd_To.TabIndex = 1
        Me.txtSeqskCd_To.Text = "XXXXQXXXXQXXXX"
        '
        'lblSeqskRm_Fr
        '
        Me.lblSeqskRm_Fr.BackColor = System.Drawing.Color.Transparent
        Me.lblSeqskRm_Fr.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskRm_Fr.Location = New System.Drawing.Point(218, 1)
        Me.lblSeqskRm_Fr.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskRm_Fr.Name = "lblSeqskRm_Fr"
        Me.lblSeqskRm_Fr.Size = New System.Drawing.Size(150, 19)
        Me.lblSeqskRm_Fr.TabIndex = 33
        Me.lblSeqskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeqskCd_Fr
        '
        Me.txtSeqskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeqskCd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeqskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtSeqskCd_Fr.Format = "Aa9#"
        Me.txtSeqskCd_Fr.HighlightText = True
        Me.txtSeqskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd_Fr.Location = New System.Drawing.Point(94, 1)
        Me.txtSeqskCd_Fr.MaxLength = 14
        Me.txtSeqskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd_Fr.Name = "txtSeqskCd_Fr"
        Me.txtSeqskCd_Fr.orgInvalidCdClear = True
        Me.txtSeqskCd_Fr.orgLabelNm1 = Nothing
        Me.txtSeqskCd_Fr.orgLabelNm2 = Nothing
        Me.txtSeqskCd_Fr.orgLabelRm = Me.lblSeqskRm_Fr
        Me.txtSeqskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtSeqskCd_Fr.orgNeedValidCheck = True
        Me.txtSeqskCd_Fr.orgNeedZaikoYou = False
        Me.txtSeqskCd_Fr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd_Fr.Size = New System.Drawing.Size(125, 19)
        Me.txtSeqskCd_Fr.TabIndex = 0
        Me.txtSeqskCd_Fr.Text = "XXXXQXXXXQXXXX"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 19)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "請求先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken2
        '
        Me.grpJoken2.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken2.Controls.Add(Me.pnlJoken2)
        Me.grpJoken2.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken2.Location = New System.Drawing.Point(0, 62)
        Me.grpJoken2.Name = "grpJoken2"
        Me.grpJoken2.Size = New System.Drawing.Size(937, 106)
        Me.grpJoken2.TabIndex = 2
        Me.grpJoken2.TabStop = False
        Me.grpJoken2.Text = "詳細条件"
        '
        'pnlJoken2
        '
        Me.pnlJoken2.AutoScroll = True
        Me.pnlJoken2.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlJoken2.Controls.Add(Me.Label16)
        Me.pnlJoken2.Controls.Add(Me.txtTokskKbn5)
        Me.pnlJoken2.Controls.Add(Me.lblTokskKbn5)
        Me.pnlJoken2.Controls.Add(Me.txtTokskKbn4)
        Me.pnlJoken2.Controls.Add(Me.lblTokskKbn4)
        Me.pnlJoken2.Controls.Add(Me.txtTokskKbn3)
        Me.pnlJoken2.Controls.Add(Me.txtTokskKbn2)
        Me.pnlJoken2.Controls.Add(Me.lblTokskKbn2)
        Me.pnlJoken2.Controls.Add(Me.txtTokskKbn1)
        Me.pnlJoken2.Controls.Add(Me.lblTokskKbn1)
        Me.pnlJoken2.Controls.Add(Me.Label2)
        Me.pnlJoken2.Controls.Add(Me.lblTokskKbn3)
        Me.pnlJoken2.Controls.Add(Me.lblTanRm)
        Me.pnlJoken2.Controls.Add(Me.txtTanCd)
        Me.pnlJoken2.Controls.Add(Me.Label14)
        Me.pnlJoken2.Controls.Add(Me.cboJigyou)
        Me.pnlJoken2.Controls.Add(Me.Label9)
        Me.pnlJoken2.Controls.Add(Me.lblTokskBnrRm)
        Me.pnlJoken2.Controls.Add(Me.txtTokskBnr)
        Me.pnlJoken2.Controls.Add(Me.Label3)
        Me.pnlJoken2.Controls.Add(Me.pnlSimeType)
        Me.pnlJoken2.Controls.Add(Me.lblSimeType_Title)
        Me.pnlJoken2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken2.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken2.Name = "pnlJoken2"
        Me.pnlJoken2.Size = New System.Drawing.Size(931, 87)
        Me.pnlJoken2.TabIndex = 0
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboNyukinGrpKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.DropDown.AllowResize = False
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboNyukinGrpKbn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNyukinGrpKbn.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboNyukinGrpKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboNyukinGrpKbn.ListHeaderPane.Visible = False
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(94, 43)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(111, 19)
        Me.cboNyukinGrpKbn.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(0, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 19)
        Me.Label16.TabIndex = 221
        Me.Label16.Text = "入金ｸﾞﾙｰﾌﾟ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskKbn5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskKbn5.Format = "Aa9"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn5.Location = New System.Drawing.Point(617, 64)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(16, 19)
        Me.txtTokskKbn5.TabIndex = 9
        Me.txtTokskKbn5.Text = "X"
        '
        'lblTokskKbn5
        '
        Me.lblTokskKbn5.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn5.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn5.Location = New System.Drawing.Point(537, 64)
        Me.lblTokskKbn5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskKbn5.Name = "lblTokskKbn5"
        Me.lblTokskKbn5.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskKbn5.TabIndex = 220
        Me.lblTokskKbn5.Text = "ＫＫＫＫＱ"
        Me.lblTokskKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskKbn4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskKbn4.Format = "Aa9"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn4.Location = New System.Drawing.Point(507, 64)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(16, 19)
        Me.txtTokskKbn4.TabIndex = 8
        Me.txtTokskKbn4.Text = "X"
        '
        'lblTokskKbn4
        '
        Me.lblTokskKbn4.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn4.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn4.Location = New System.Drawing.Point(427, 64)
        Me.lblTokskKbn4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskKbn4.Name = "lblTokskKbn4"
        Me.lblTokskKbn4.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskKbn4.TabIndex = 219
        Me.lblTokskKbn4.Text = "ＫＫＫＫＱ"
        Me.lblTokskKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskKbn3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskKbn3.Format = "Aa9"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn3.Location = New System.Drawing.Point(397, 64)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(16, 19)
        Me.txtTokskKbn3.TabIndex = 7
        Me.txtTokskKbn3.Text = "X"
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskKbn2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskKbn2.Format = "Aa9"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn2.Location = New System.Drawing.Point(287, 64)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(16, 19)
        Me.txtTokskKbn2.TabIndex = 6
        Me.txtTokskKbn2.Text = "X"
        '
        'lblTokskKbn2
        '
        Me.lblTokskKbn2.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn2.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn2.Location = New System.Drawing.Point(207, 64)
        Me.lblTokskKbn2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskKbn2.Name = "lblTokskKbn2"
        Me.lblTokskKbn2.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskKbn2.TabIndex = 217
        Me.lblTokskKbn2.Text = "ＫＫＫＫＱ"
        Me.lblTokskKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskKbn1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskKbn1.Format = "Aa9"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskKbn1.Location = New System.Drawing.Point(177, 64)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(16, 19)
        Me.txtTokskKbn1.TabIndex = 5
        Me.txtTokskKbn1.Text = "X"
        '
        'lblTokskKbn1
        '
        Me.lblTokskKbn1.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn1.Location = New System.Drawing.Point(97, 64)
        Me.lblTokskKbn1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskKbn1.Name = "lblTokskKbn1"
        Me.lblTokskKbn1.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskKbn1.TabIndex = 216
        Me.lblTokskKbn1.Text = "ＫＫＫＫＱ"
        Me.lblTokskKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 64)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 215
        Me.Label2.Text = "得意先区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskKbn3
        '
        Me.lblTokskKbn3.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskKbn3.ForeColor = System.Drawing.Color.Black
        Me.lblTokskKbn3.Location = New System.Drawing.Point(317, 64)
        Me.lblTokskKbn3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskKbn3.Name = "lblTokskKbn3"
        Me.lblTokskKbn3.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskKbn3.TabIndex = 218
        Me.lblTokskKbn3.Text = "ＫＫＫＫＱ"
        Me.lblTokskKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(392, 22)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 35
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(338, 22)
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
        Me.txtTanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtTanCd.TabIndex = 2
        Me.txtTanCd.Text = "XXXX"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(218, 22)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 19)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "請求先営業担当者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(94, 22)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(111, 19)
        Me.cboJigyou.Spin.Wrap = False
        Me.cboJigyou.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 22)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 19)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "請求先事業所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskBnrRm
        '
        Me.lblTokskBnrRm.AutoSize = True
        Me.lblTokskBnrRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskBnrRm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskBnrRm.Location = New System.Drawing.Point(634, 24)
        Me.lblTokskBnrRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskBnrRm.Name = "lblTokskBnrRm"
        Me.lblTokskBnrRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskBnrRm.TabIndex = 32
        Me.lblTokskBnrRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskBnrRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnr
        '
        Me.txtTokskBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskBnr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskBnr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtTokskBnr.Format = "Aa9#"
        Me.txtTokskBnr.HighlightText = True
        Me.txtTokskBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskBnr.Location = New System.Drawing.Point(574, 21)
        Me.txtTokskBnr.MaxLength = 4
        Me.txtTokskBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskBnr.Name = "txtTokskBnr"
        Me.txtTokskBnr.orgInvalidCdClear = True
        Me.txtTokskBnr.orgLabelNm1 = Nothing
        Me.txtTokskBnr.orgLabelNm2 = Nothing
        Me.txtTokskBnr.orgLabelRm = Me.lblTokskBnrRm
        Me.txtTokskBnr.orgNeedKeyDownSansyo = True
        Me.txtTokskBnr.orgNeedValidCheck = True
        Me.txtTokskBnr.orgNeedZaikoYou = False
        Me.txtTokskBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskBnr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokskBnr.Size = New System.Drawing.Size(54, 19)
        Me.txtTokskBnr.TabIndex = 3
        Me.txtTokskBnr.Text = "XXXX"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(481, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 19)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "得意先分類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSimeType
        '
        Me.pnlSimeType.BackColor = System.Drawing.Color.Transparent
        Me.pnlSimeType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSimeType.Controls.Add(Me.radSimeType_Tuki)
        Me.pnlSimeType.Controls.Add(Me.radSimeType_Syuu)
        Me.pnlSimeType.Location = New System.Drawing.Point(93, 1)
        Me.pnlSimeType.Name = "pnlSimeType"
        Me.pnlSimeType.Size = New System.Drawing.Size(166, 19)
        Me.pnlSimeType.TabIndex = 0
        '
        'radSimeType_Tuki
        '
        Me.radSimeType_Tuki.AutoSize = True
        Me.radSimeType_Tuki.Checked = True
        Me.radSimeType_Tuki.Location = New System.Drawing.Point(77, 0)
        Me.radSimeType_Tuki.Name = "radSimeType_Tuki"
        Me.radSimeType_Tuki.Size = New System.Drawing.Size(67, 17)
        Me.radSimeType_Tuki.TabIndex = 1
        Me.radSimeType_Tuki.TabStop = True
        Me.radSimeType_Tuki.Text = "月締め"
        Me.radSimeType_Tuki.UseVisualStyleBackColor = True
        '
        'radSimeType_Syuu
        '
        Me.radSimeType_Syuu.AutoSize = True
        Me.radSimeType_Syuu.Location = New System.Drawing.Point(5, 0)
        Me.radSimeType_Syuu.Name = "radSimeType_Syuu"
        Me.radSimeType_Syuu.Size = New System.Drawing.Size(67, 17)
        Me.radSimeType_Syuu.TabIndex = 0
        Me.radSimeType_Syuu.Text = "週締め"
        Me.radSimeType_Syuu.UseVisualStyleBackColor = True
        '
        'lblSimeType_Title
        '
        Me.lblSimeType_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeType_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeType_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeType_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblSimeType_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeType_Title.Name = "lblSimeType_Title"
        Me.lblSimeType_Title.Size = New System.Drawing.Size(93, 19)
        Me.lblSimeType_Title.TabIndex = 27
        Me.lblSimeType_Title.Text = "締区分"
        Me.lblSimeType_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpKekka
        '
        Me.grpKekka.BackColor = System.Drawing.Color.Transparent
        Me.grpKekka.Controls.Add(Me.pnlKekka_Spd)
        Me.grpKekka.Controls.Add(Me.pnlKekka_Btn)
        Me.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKekka.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.grpKekka.Location = New System.Drawing.Point(0, 168)
        Me.grpKekka.Name = "grpKekka"
        Me.grpKekka.Size = New System.Drawing.Size(937, 415)
        Me.grpKekka.TabIndex = 3
        Me.grpKekka.TabStop = False
        Me.grpKekka.Text = "検索結果"
        '
        'pnlKekka_Spd
        '
        Me.pnlKekka_Spd.Controls.Add(Me.spd1)
        Me.pnlKekka_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKekka_Spd.Location = New System.Drawing.Point(3, 43)
        Me.pnlKekka_Spd.Name = "pnlKekka_Spd"
        Me.pnlKekka_Spd.Size = New System.Drawing.Size(931, 369)
        Me.pnlKekka_Spd.TabIndex = 1
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, XXXXQXXXXQXXXX"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RetainSelectionBlock = False
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(931, 369)
        Me.spd1.TabIndex = 0
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 1)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 46
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spd1_Main.Cells.Get(0, 4).Value = "9999/99/99"
        Me.spd1_Main.Cells.Get(0, 5).Value = "YYYY/MM/DD 99:99:999"
        Me.spd1_Main.Cells.Get(1, 0).ForeColor = System.Drawing.Color.OrangeRed
        Me.spd1_Main.Cells.Get(1, 0).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "請求先コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "請求名１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "請求名２"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "請求確定日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "最終" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "請求締切日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "最終請求締切" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "実行日時"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 28.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(0).Label = "請求先コード"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 100.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(1).Label = "請求名１"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 277.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(2).Label = "請求名２"
        Me.spd1_Main.Columns.Get(2).Locked = True
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 148.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "請求確定日"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 90.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "最終" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "請求締切日"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 90.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "最終請求締切" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "実行日時"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 150.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FrozenColumnCount = 1
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3"
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 60.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.Rows.Default.Height = 21.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'pnlKekka_Btn
        '
        Me.pnlKekka_Btn.BackColor = System.Drawing.Color.Transparent
        Me.pnlKekka_Btn.Controls.Add(Me.Label8)
        Me.pnlKekka_Btn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKekka_Btn.Location = New System.Drawing.Point(3, 16)
        Me.pnlKekka_Btn.Name = "pnlKekka_Btn"
        Me.pnlKekka_Btn.Size = New System.Drawing.Size(931, 27)
        Me.pnlKekka_Btn.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.Label8.Location = New System.Drawing.Point(6, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(553, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "請求確定日を前回締日に戻す場合は、その請求先の行をダブルクリックしてください。"
        '
        'FRM_LU13_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 618)
        Me.Controls.Add(Me.grpKekka)
        Me.Controls.Add(Me.grpJoken2)
        Me.Controls.Add(Me.grpJoken1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_LU13_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "請求確定処理－請求確定済み確認"
        Me.pnlFoot.ResumeLayout(False)
        Me.grpJoken1.ResumeLayout(False)
        Me.pnlJoken1.ResumeLayout(False)
        CType(Me.txtKakuteuYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken2.ResumeLayout(False)
        Me.pnlJoken2.ResumeLayout(False)
        Me.pnlJoken2.PerformLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskBnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSimeType.ResumeLayout(False)
        Me.pnlSimeType.PerformLayout()
        Me.grpKekka.ResumeLayout(False)
        Me.pnlKekka_Spd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKekka_Btn.ResumeLayout(False)
        Me.pnlKekka_Btn.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken1 As System.Windows.Forms.Panel
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken2 As System.Windows.Forms.Panel
    Friend WithEvents grpKekka As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKekka_Spd As System.Windows.Forms.Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlKekka_Btn As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskRm_To As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCd_To As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSeqskRm_Fr As System.Windows.Forms.Label
    Friend WithEvents txtSeqskCd_Fr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKakuteuYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlSimeType As System.Windows.Forms.Panel
    Friend WithEvents radSimeType_Tuki As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSimeType_Syuu As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblSimeType_Title As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTokskBnrRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskBnr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboNyukinGrpKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbn5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbn4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbn2 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskKbn1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn3 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
