<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU07_002
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU07_002))
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.pnlTorihiki = New System.Windows.Forms.Panel()
        Me.radTorihikiMae = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiAll = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiKake = New MiteRio.Ctl_ColorRadio()
        Me.radTorihikiCash = New MiteRio.Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.lblMark = New System.Windows.Forms.Label()
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.rdoMarkOff = New MiteRio.Ctl_ColorRadio()
        Me.rdoMarkOn = New MiteRio.Ctl_ColorRadio()
        Me.rdoMarkAll = New MiteRio.Ctl_ColorRadio()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblDenTanto = New System.Windows.Forms.Label()
        Me.txtSiireCd_T = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSiireNm_T = New System.Windows.Forms.Label()
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.txtTokskCd_T = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskNm_T = New System.Windows.Forms.Label()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.txtDenTanto = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblShohinNm = New System.Windows.Forms.Label()
        Me.lblBukaNm = New System.Windows.Forms.Label()
        Me.txtHinNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtShohinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSiireNm_F = New System.Windows.Forms.Label()
        Me.txtSiireCd_F = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskCd_F = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskNm_F = New System.Windows.Forms.Label()
        Me.lblHinNm = New System.Windows.Forms.Label()
        Me.lblShohin = New System.Windows.Forms.Label()
        Me.lblDenBuka = New System.Windows.Forms.Label()
        Me.lblSiire = New System.Windows.Forms.Label()
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.chkRowTax = New MiteRio.Ctl_ColorCheck()
        Me.chkTax = New MiteRio.Ctl_ColorCheck()
        Me.lblTax = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlTudo.SuspendLayout()
        Me.pnlTorihiki.SuspendLayout()
        Me.pnlMark.SuspendLayout()
        CType(Me.txtSiireCd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShohinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSiireCd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.pnlTorihiki)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Controls.Add(Me.lblMark)
        Me.pnlTudo.Controls.Add(Me.pnlMark)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.lblDenTanto)
        Me.pnlTudo.Controls.Add(Me.txtSiireCd_T)
        Me.pnlTudo.Controls.Add(Me.lblSiireNm_T)
        Me.pnlTudo.Controls.Add(Me.lblNoUsed02)
        Me.pnlTudo.Controls.Add(Me.txtTokskCd_T)
        Me.pnlTudo.Controls.Add(Me.lblTokskNm_T)
        Me.pnlTudo.Controls.Add(Me.lblNoUsed01)
        Me.pnlTudo.Controls.Add(Me.txtDenTanto)
        Me.pnlTudo.Controls.Add(Me.lblShohinNm)
        Me.pnlTudo.Controls.Add(Me.lblBukaNm)
        Me.pnlTudo.Controls.Add(Me.txtHinNm)
        Me.pnlTudo.Controls.Add(Me.txtShohinCd)
        Me.pnlTudo.Controls.Add(Me.txtBukaCd)
        Me.pnlTudo.Controls.Add(Me.lblSiireNm_F)
        Me.pnlTudo.Controls.Add(Me.txtSiireCd_F)
        Me.pnlTudo.Controls.Add(Me.txtTokskCd_F)
        Me.pnlTudo.Controls.Add(Me.lblTokskNm_F)
        Me.pnlTudo.Controls.Add(Me.lblHinNm)
        Me.pnlTudo.Controls.Add(Me.lblShohin)
        Me.pnlTudo.Controls.Add(Me.lblDenBuka)
        Me.pnlTudo.Controls.Add(Me.lblSiire)
        Me.pnlTudo.Controls.Add(Me.lblToksk)
        Me.pnlTudo.Controls.Add(Me.lblNoUsed03)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 172)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiMae)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiCash)
        Me.pnlTorihiki.Location = New System.Drawing.Point(113, 143)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 10
        '
        'radTorihikiMae
        '
        Me.radTorihikiMae.AutoSize = True
        Me.radTorihikiMae.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiMae.Location = New System.Drawing.Point(195, 1)
        Me.radTorihikiMae.Name = "radTorihikiMae"
        Me.radTorihikiMae.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiMae.TabIndex = 3
        Me.radTorihikiMae.TabStop = True
        Me.radTorihikiMae.Text = "前受"
        Me.radTorihikiMae.UseVisualStyleBackColor = False
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(11, 1)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiAll.TabIndex = 0
        Me.radTorihikiAll.TabStop = True
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(77, 1)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(39, 17)
        Me.radTorihikiKake.TabIndex = 1
        Me.radTorihikiKake.TabStop = True
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiCash
        '
        Me.radTorihikiCash.AutoSize = True
        Me.radTorihikiCash.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiCash.Location = New System.Drawing.Point(129, 1)
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiCash.TabIndex = 2
        Me.radTorihikiCash.TabStop = True
        Me.radTorihikiCash.Text = "現金"
        Me.radTorihikiCash.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 19)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "取引対象"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'lblMark
        '
        Me.lblMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMark.ForeColor = System.Drawing.Color.Black
        Me.lblMark.Location = New System.Drawing.Point(386, 122)
        Me.lblMark.Name = "lblMark"
        Me.lblMark.Size = New System.Drawing.Size(92, 19)
        Me.lblMark.TabIndex = 0
        Me.lblMark.Text = "マーク"
        Me.lblMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMark
        '
        Me.pnlMark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMark.Controls.Add(Me.rdoMarkOff)
        Me.pnlMark.Controls.Add(Me.rdoMarkOn)
        Me.pnlMark.Controls.Add(Me.rdoMarkAll)
        Me.pnlMark.Location = New System.Drawing.Point(478, 122)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(171, 19)
        Me.pnlMark.TabIndex = 9
        '
        'rdoMarkOff
        '
        Me.rdoMarkOff.Location = New System.Drawing.Point(108, 0)
        Me.rdoMarkOff.Name = "rdoMarkOff"
        Me.rdoMarkOff.Size = New System.Drawing.Size(53, 17)
        Me.rdoMarkOff.TabIndex = 12
        Me.rdoMarkOff.Text = "OFF"
        Me.rdoMarkOff.UseVisualStyleBackColor = True
        '
        'rdoMarkOn
        '
        Me.rdoMarkOn.Location = New System.Drawing.Point(58, 0)
        Me.rdoMarkOn.Name = "rdoMarkOn"
        Me.rdoMarkOn.Size = New System.Drawing.Size(53, 17)
        Me.rdoMarkOn.TabIndex = 11
        Me.rdoMarkOn.Text = "ON"
        Me.rdoMarkOn.UseVisualStyleBackColor = True
        '
        'rdoMarkAll
        '
        Me.rdoMarkAll.Checked = True
        Me.rdoMarkAll.Location = New System.Drawing.Point(2, 0)
        Me.rdoMarkAll.Name = "rdoMarkAll"
        Me.rdoMarkAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoMarkAll.TabIndex = 10
        Me.rdoMarkAll.TabStop = True
        Me.rdoMarkAll.Text = "全て"
        Me.rdoMarkAll.UseVisualStyleBackColor = True
        '
        'lblTanRm
        '
        Me.lblTanRm.Location = New System.Drawing.Point(534, 75)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(77, 19)
        Me.lblTanRm.TabIndex = 0
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenTanto
        '
        Me.lblDenTanto.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenTanto.ForeColor = System.Drawing.Color.Black
        Me.lblDenTanto.Location = New System.Drawing.Point(386, 75)
        Me.lblDenTanto.Name = "lblDenTanto"
        Me.lblDenTanto.Size = New System.Drawing.Size(92, 19)
        Me.lblDenTanto.TabIndex = 0
        Me.lblDenTanto.Text = "伝票の担当者"
        Me.lblDenTanto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSiireCd_T
        '
        Me.txtSiireCd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSiireCd_T.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSiireCd_T.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtSiireCd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiireCd_T.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtSiireCd_T.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSiireCd_T.Format = "Aa9#"
        Me.txtSiireCd_T.HighlightText = True
        Me.txtSiireCd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiireCd_T.Location = New System.Drawing.Point(407, 53)
        Me.txtSiireCd_T.MaxLength = 14
        Me.txtSiireCd_T.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSiireCd_T.Name = "txtSiireCd_T"
        Me.txtSiireCd_T.orgInvalidCdClear = False
        Me.txtSiireCd_T.orgLabelNm1 = Nothing
        Me.txtSiireCd_T.orgLabelNm2 = Nothing
        Me.txtSiireCd_T.orgLabelRm = Me.lblSiireNm_T
        Me.txtSiireCd_T.orgNeedKeyDownSansyo = True
        Me.txtSiireCd_T.orgNeedValidCheck = True
        Me.txtSiireCd_T.orgNeedZaikoYou = False
        Me.txtSiireCd_T.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSiireCd_T.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSiireCd_T.Size = New System.Drawing.Size(127, 19)
        Me.txtSiireCd_T.TabIndex = 3
        Me.txtSiireCd_T.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSiireNm_T
        '
        Me.lblSiireNm_T.Location = New System.Drawing.Point(534, 53)
        Me.lblSiireNm_T.Name = "lblSiireNm_T"
        Me.lblSiireNm_T.Size = New System.Drawing.Size(147, 19)
        Me.lblSiireNm_T.TabIndex = 0
        Me.lblSiireNm_T.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSiireNm_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(384, 56)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed02.TabIndex = 0
        Me.lblNoUsed02.Text = "～"
        '
        'txtTokskCd_T
        '
        Me.txtTokskCd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskCd_T.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskCd_T.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtTokskCd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_T.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtTokskCd_T.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtTokskCd_T.Format = "Aa9#"
        Me.txtTokskCd_T.HighlightText = True
        Me.txtTokskCd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_T.Location = New System.Drawing.Point(407, 30)
        Me.txtTokskCd_T.MaxLength = 14
        Me.txtTokskCd_T.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_T.Name = "txtTokskCd_T"
        Me.txtTokskCd_T.orgInvalidCdClear = False
        Me.txtTokskCd_T.orgLabelNm1 = Nothing
        Me.txtTokskCd_T.orgLabelNm2 = Nothing
        Me.txtTokskCd_T.orgLabelRm = Me.lblTokskNm_T
        Me.txtTokskCd_T.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_T.orgNeedValidCheck = True
        Me.txtTokskCd_T.orgNeedZaikoYou = False
        Me.txtTokskCd_T.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_T.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_T.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_T.TabIndex = 1
        Me.txtTokskCd_T.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTokskNm_T
        '
        Me.lblTokskNm_T.Location = New System.Drawing.Point(534, 30)
        Me.lblTokskNm_T.Name = "lblTokskNm_T"
        Me.lblTokskNm_T.Size = New System.Drawing.Size(147, 19)
        Me.lblTokskNm_T.TabIndex = 0
        Me.lblTokskNm_T.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(384, 33)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed01.TabIndex = 0
        Me.lblNoUsed01.Text = "～"
        '
        'txtDenTanto
        '
        Me.txtDenTanto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDenTanto.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtDenTanto.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtDenTanto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenTanto.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtDenTanto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtDenTanto.Format = "Aa9#"
        Me.txtDenTanto.HighlightText = True
        Me.txtDenTanto.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenTanto.Location = New System.Drawing.Point(478, 75)
        Me.txtDenTanto.MaxLength = 4
        Me.txtDenTanto.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenTanto.Name = "txtDenTanto"
        Me.txtDenTanto.orgInvalidCdClear = False
        Me.txtDenTanto.orgLabelNm1 = Nothing
        Me.txtDenTanto.orgLabelNm2 = Nothing
        Me.txtDenTanto.orgLabelRm = Me.lblTanRm
        Me.txtDenTanto.orgNeedKeyDownSansyo = True
        Me.txtDenTanto.orgNeedValidCheck = True
        Me.txtDenTanto.orgNeedZaikoYou = False
        Me.txtDenTanto.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtDenTanto.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtDenTanto.Size = New System.Drawing.Size(56, 19)
        Me.txtDenTanto.TabIndex = 6
        Me.txtDenTanto.Text = "XXXQ"
        '
        'lblShohinNm
        '
        Me.lblShohinNm.Location = New System.Drawing.Point(239, 98)
        Me.lblShohinNm.Name = "lblShohinNm"
        Me.lblShohinNm.Size = New System.Drawing.Size(147, 19)
        Me.lblShohinNm.TabIndex = 0
        Me.lblShohinNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblShohinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukaNm
        '
        Me.lblBukaNm.Location = New System.Drawing.Point(168, 75)
        Me.lblBukaNm.Name = "lblBukaNm"
        Me.lblBukaNm.Size = New System.Drawing.Size(77, 19)
        Me.lblBukaNm.TabIndex = 0
        Me.lblBukaNm.Text = "ＫＫＫＫＱ"
        Me.lblBukaNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinNm
        '
        Me.txtHinNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm.DropDown.AllowDrop = False
        Me.txtHinNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtHinNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtHinNm.HighlightText = True
        Me.txtHinNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm.Location = New System.Drawing.Point(112, 121)
        Me.txtHinNm.MaxLength = 40
        Me.txtHinNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm.Name = "txtHinNm"
        Me.txtHinNm.Size = New System.Drawing.Size(220, 19)
        Me.txtHinNm.TabIndex = 8
        Me.txtHinNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtShohinCd
        '
        Me.txtShohinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtShohinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtShohinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtShohinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtShohinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtShohinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtShohinCd.Format = "Aa9#"
        Me.txtShohinCd.HighlightText = True
        Me.txtShohinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtShohinCd.Location = New System.Drawing.Point(112, 98)
        Me.txtShohinCd.MaxLength = 14
        Me.txtShohinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtShohinCd.Name = "txtShohinCd"
        Me.txtShohinCd.orgInvalidCdClear = False
        Me.txtShohinCd.orgLabelNm1 = Nothing
        Me.txtShohinCd.orgLabelNm2 = Nothing
        Me.txtShohinCd.orgLabelRm = Me.lblShohinNm
        Me.txtShohinCd.orgNeedKeyDownSansyo = True
        Me.txtShohinCd.orgNeedValidCheck = True
        Me.txtShohinCd.orgNeedZaikoYou = False
        Me.txtShohinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtShohinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtShohinCd.Size = New System.Drawing.Size(127, 19)
        Me.txtShohinCd.TabIndex = 7
        Me.txtShohinCd.Text = "XXXXXXXXXXXXXQ"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(112, 75)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = False
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaNm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(56, 19)
        Me.txtBukaCd.TabIndex = 5
        Me.txtBukaCd.Text = "XXXQ"
        '
        'lblSiireNm_F
        '
        Me.lblSiireNm_F.Location = New System.Drawing.Point(239, 53)
        Me.lblSiireNm_F.Name = "lblSiireNm_F"
        Me.lblSiireNm_F.Size = New System.Drawing.Size(147, 19)
        Me.lblSiireNm_F.TabIndex = 0
        Me.lblSiireNm_F.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSiireNm_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSiireCd_F
        '
        Me.txtSiireCd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSiireCd_F.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSiireCd_F.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtSiireCd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiireCd_F.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtSiireCd_F.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtSiireCd_F.Format = "Aa9#"
        Me.txtSiireCd_F.HighlightText = True
        Me.txtSiireCd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSiireCd_F.Location = New System.Drawing.Point(112, 53)
        Me.txtSiireCd_F.MaxLength = 14
        Me.txtSiireCd_F.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSiireCd_F.Name = "txtSiireCd_F"
        Me.txtSiireCd_F.orgInvalidCdClear = False
        Me.txtSiireCd_F.orgLabelNm1 = Nothing
        Me.txtSiireCd_F.orgLabelNm2 = Nothing
        Me.txtSiireCd_F.orgLabelRm = Me.lblSiireNm_F
        Me.txtSiireCd_F.orgNeedKeyDownSansyo = True
        Me.txtSiireCd_F.orgNeedValidCheck = True
        Me.txtSiireCd_F.orgNeedZaikoYou = False
        Me.txtSiireCd_F.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSiireCd_F.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSiireCd_F.Size = New System.Drawing.Size(127, 19)
        Me.txtSiireCd_F.TabIndex = 2
        Me.txtSiireCd_F.Text = "XXXXXXXXXXXXXQ"
        '
        'txtTokskCd_F
        '
        Me.txtTokskCd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskCd_F.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskCd_F.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Normal
        Me.txtTokskCd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_F.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Inside
        Me.txtTokskCd_F.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.txtTokskCd_F.Format = "Aa9#"
        Me.txtTokskCd_F.HighlightText = True
        Me.txtTokskCd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_F.Location = New System.Drawing.Point(112, 30)
        Me.txtTokskCd_F.MaxLength = 14
        Me.txtTokskCd_F.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_F.Name = "txtTokskCd_F"
        Me.txtTokskCd_F.orgInvalidCdClear = False
        Me.txtTokskCd_F.orgLabelNm1 = Nothing
        Me.txtTokskCd_F.orgLabelNm2 = Nothing
        Me.txtTokskCd_F.orgLabelRm = Me.lblTokskNm_F
        Me.txtTokskCd_F.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_F.orgNeedValidCheck = True
        Me.txtTokskCd_F.orgNeedZaikoYou = False
        Me.txtTokskCd_F.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_F.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_F.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_F.TabIndex = 0
        Me.txtTokskCd_F.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTokskNm_F
        '
        Me.lblTokskNm_F.Location = New System.Drawing.Point(239, 30)
        Me.lblTokskNm_F.Name = "lblTokskNm_F"
        Me.lblTokskNm_F.Size = New System.Drawing.Size(147, 19)
        Me.lblTokskNm_F.TabIndex = 0
        Me.lblTokskNm_F.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinNm
        '
        Me.lblHinNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinNm.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm.Location = New System.Drawing.Point(16, 121)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(96, 19)
        Me.lblHinNm.TabIndex = 0
        Me.lblHinNm.Text = "商品名"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShohin
        '
        Me.lblShohin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShohin.ForeColor = System.Drawing.Color.Black
        Me.lblShohin.Location = New System.Drawing.Point(16, 98)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(96, 19)
        Me.lblShohin.TabIndex = 0
        Me.lblShohin.Text = "商品"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenBuka
        '
        Me.lblDenBuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenBuka.ForeColor = System.Drawing.Color.Black
        Me.lblDenBuka.Location = New System.Drawing.Point(16, 75)
        Me.lblDenBuka.Name = "lblDenBuka"
        Me.lblDenBuka.Size = New System.Drawing.Size(96, 19)
        Me.lblDenBuka.TabIndex = 0
        Me.lblDenBuka.Text = "伝票の部課"
        Me.lblDenBuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSiire
        '
        Me.lblSiire.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiire.ForeColor = System.Drawing.Color.Black
        Me.lblSiire.Location = New System.Drawing.Point(16, 53)
        Me.lblSiire.Name = "lblSiire"
        Me.lblSiire.Size = New System.Drawing.Size(96, 19)
        Me.lblSiire.TabIndex = 0
        Me.lblSiire.Text = "仕入先"
        Me.lblSiire.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(16, 30)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(96, 19)
        Me.lblToksk.TabIndex = 0
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNoUsed03
        '
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(331, 125)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(49, 13)
        Me.lblNoUsed03.TabIndex = 0
        Me.lblNoUsed03.Text = "を含む"
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.chkRowTax)
        Me.pnlKotei.Controls.Add(Me.chkTax)
        Me.pnlKotei.Controls.Add(Me.lblTax)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 181)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 60)
        Me.pnlKotei.TabIndex = 13
        Me.pnlKotei.TabStop = True
        '
        'chkRowTax
        '
        Me.chkRowTax.Location = New System.Drawing.Point(192, 35)
        Me.chkRowTax.Name = "chkRowTax"
        Me.chkRowTax.Size = New System.Drawing.Size(96, 17)
        Me.chkRowTax.TabIndex = 14
        Me.chkRowTax.Text = "行毎税表示"
        Me.chkRowTax.UseVisualStyleBackColor = True
        '
        'chkTax
        '
        Me.chkTax.Location = New System.Drawing.Point(118, 35)
        Me.chkTax.Name = "chkTax"
        Me.chkTax.Size = New System.Drawing.Size(68, 17)
        Me.chkTax.TabIndex = 13
        Me.chkTax.Text = "税込み"
        Me.chkTax.UseVisualStyleBackColor = True
        '
        'lblTax
        '
        Me.lblTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTax.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTax.ForeColor = System.Drawing.Color.Black
        Me.lblTax.Location = New System.Drawing.Point(16, 33)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(96, 19)
        Me.lblTax.TabIndex = 0
        Me.lblTax.Text = "消費税"
        Me.lblTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKotei
        '
        Me.lblKotei.AutoSize = True
        Me.lblKotei.Location = New System.Drawing.Point(6, 11)
        Me.lblKotei.Name = "lblKotei"
        Me.lblKotei.Size = New System.Drawing.Size(63, 13)
        Me.lblKotei.TabIndex = 0
        Me.lblKotei.Text = "固定条件"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(16, 33)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(579, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(478, 1)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnCancel)
        Me.pnlButton.Controls.Add(Me.btnOk)
        Me.pnlButton.Location = New System.Drawing.Point(0, 58)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(682, 29)
        Me.pnlButton.TabIndex = 17
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.pnlButton)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 247)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 92)
        Me.pnlPrinter.TabIndex = 15
        Me.pnlPrinter.TabStop = True
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.System
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(100, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(478, 19)
        Me.cboPrinter.TabIndex = 16
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'FRM_LU07_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(692, 346)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU07_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "日計表　詳細設定"
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        Me.pnlMark.ResumeLayout(False)
        CType(Me.txtSiireCd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShohinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSiireCd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_F, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.pnlButton.ResumeLayout(False)
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHinNm As System.Windows.Forms.Label
    Friend WithEvents lblShohin As System.Windows.Forms.Label
    Friend WithEvents lblDenBuka As System.Windows.Forms.Label
    Friend WithEvents lblSiire As System.Windows.Forms.Label
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm_F As System.Windows.Forms.Label
    Friend WithEvents lblSiireNm_F As System.Windows.Forms.Label
    Friend WithEvents txtSiireCd_F As Ctl_GcCdBox
    Friend WithEvents txtTokskCd_F As Ctl_GcCdBox
    Friend WithEvents txtHinNm As Ctl_GcColorText
    Friend WithEvents txtShohinCd As Ctl_GcCdBox
    Friend WithEvents txtBukaCd As Ctl_GcCdBox
    Friend WithEvents lblShohinNm As System.Windows.Forms.Label
    Friend WithEvents lblBukaNm As System.Windows.Forms.Label
    Friend WithEvents txtDenTanto As Ctl_GcCdBox
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblDenTanto As System.Windows.Forms.Label
    Friend WithEvents txtSiireCd_T As Ctl_GcCdBox
    Friend WithEvents lblSiireNm_T As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_T As Ctl_GcCdBox
    Friend WithEvents lblTokskNm_T As System.Windows.Forms.Label
    Friend WithEvents lblMark As System.Windows.Forms.Label
    Friend WithEvents pnlMark As System.Windows.Forms.Panel
    Friend WithEvents lblKotei As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents pnlKotei As System.Windows.Forms.Panel
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents rdoMarkAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoMarkOff As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoMarkOn As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkRowTax As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkTax As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlTorihiki As System.Windows.Forms.Panel
    Friend WithEvents radTorihikiMae As Ctl_ColorRadio
    Friend WithEvents radTorihikiAll As Ctl_ColorRadio
    Friend WithEvents radTorihikiKake As Ctl_ColorRadio
    Friend WithEvents radTorihikiCash As Ctl_ColorRadio
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
