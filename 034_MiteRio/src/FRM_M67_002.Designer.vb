<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M67_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M67_002))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtHinNm_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkSiyoOn = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtHinCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnText = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlMojiCode = New System.Windows.Forms.Panel()
        Me.radShift_JIS = New MiteRio.Ctl_ColorRadio()
        Me.radUTF8 = New MiteRio.Ctl_ColorRadio()
        Me.lblMojiCode_Title = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtHinNm_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMojiCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(409, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "閉じる(Esc)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(14, 247)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(125, 26)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "プレビュー(&V)"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(14, 13)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(536, 228)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.pnlMojiCode)
        Me.TabPage1.Controls.Add(Me.lblMojiCode_Title)
        Me.TabPage1.Controls.Add(Me.txtHinNm_Like)
        Me.TabPage1.Controls.Add(Me.chkSiyoOn)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd6)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd5)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd4)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd3)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd2)
        Me.TabPage1.Controls.Add(Me.txtTukaCd)
        Me.TabPage1.Controls.Add(Me.txtHinBnrCd1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.lblItiranHinBnr1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtHinCd_To)
        Me.TabPage1.Controls.Add(Me.txtHinCd_Fr)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(528, 201)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "検索条件"
        '
        'txtHinNm_Like
        '
        Me.txtHinNm_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinNm_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinNm_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm_Like.DropDown.AllowDrop = False
        Me.txtHinNm_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinNm_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm_Like.HighlightText = True
        Me.txtHinNm_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm_Like.Location = New System.Drawing.Point(95, 60)
        Me.txtHinNm_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm_Like.Name = "txtHinNm_Like"
        Me.txtHinNm_Like.Size = New System.Drawing.Size(128, 19)
        Me.txtHinNm_Like.TabIndex = 3
        Me.txtHinNm_Like.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'chkSiyoOn
        '
        Me.chkSiyoOn.AutoSize = True
        Me.chkSiyoOn.Checked = True
        Me.chkSiyoOn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSiyoOn.Location = New System.Drawing.Point(104, 40)
        Me.chkSiyoOn.Name = "chkSiyoOn"
        Me.chkSiyoOn.Size = New System.Drawing.Size(194, 17)
        Me.chkSiyoOn.TabIndex = 2
        Me.chkSiyoOn.Text = "「使用しない」商品を除く"
        Me.chkSiyoOn.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(229, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 122
        Me.Label5.Text = "を含む"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(229, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "～"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(390, 83)
        Me.txtHinBnrCd6.MaxLength = 4
        Me.txtHinBnrCd6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.orgInvalidCdClear = True
        Me.txtHinBnrCd6.orgLabelNm1 = Nothing
        Me.txtHinBnrCd6.orgLabelNm2 = Nothing
        Me.txtHinBnrCd6.orgLabelRm = Nothing
        Me.txtHinBnrCd6.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd6.orgNeedValidCheck = False
        Me.txtHinBnrCd6.orgNeedZaikoYou = False
        Me.txtHinBnrCd6.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd6.TabIndex = 9
        Me.txtHinBnrCd6.Text = "1234"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(331, 83)
        Me.txtHinBnrCd5.MaxLength = 4
        Me.txtHinBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.orgInvalidCdClear = True
        Me.txtHinBnrCd5.orgLabelNm1 = Nothing
        Me.txtHinBnrCd5.orgLabelNm2 = Nothing
        Me.txtHinBnrCd5.orgLabelRm = Nothing
        Me.txtHinBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd5.orgNeedValidCheck = False
        Me.txtHinBnrCd5.orgNeedZaikoYou = False
        Me.txtHinBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd5.TabIndex = 8
        Me.txtHinBnrCd5.Text = "1234"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(272, 83)
        Me.txtHinBnrCd4.MaxLength = 4
        Me.txtHinBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.orgInvalidCdClear = True
        Me.txtHinBnrCd4.orgLabelNm1 = Nothing
        Me.txtHinBnrCd4.orgLabelNm2 = Nothing
        Me.txtHinBnrCd4.orgLabelRm = Nothing
        Me.txtHinBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd4.orgNeedValidCheck = False
        Me.txtHinBnrCd4.orgNeedZaikoYou = False
        Me.txtHinBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd4.TabIndex = 7
        Me.txtHinBnrCd4.Text = "1234"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(213, 83)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Nothing
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = False
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd3.TabIndex = 6
        Me.txtHinBnrCd3.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(154, 83)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Nothing
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = False
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd2.TabIndex = 5
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtTukaCd
        '
        Me.txtTukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTukaCd.Format = "Aa9#"
        Me.txtTukaCd.HighlightText = True
        Me.txtTukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTukaCd.Location = New System.Drawing.Point(95, 107)
        Me.txtTukaCd.MaxLength = 3
        Me.txtTukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.orgInvalidCdClear = True
        Me.txtTukaCd.orgLabelNm1 = Nothing
        Me.txtTukaCd.orgLabelNm2 = Nothing
        Me.txtTukaCd.orgLabelRm = Nothing
        Me.txtTukaCd.orgNeedKeyDownSansyo = True
        Me.txtTukaCd.orgNeedValidCheck = False
        Me.txtTukaCd.orgNeedZaikoYou = False
        Me.txtTukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.Size = New System.Drawing.Size(53, 19)
        Me.txtTukaCd.TabIndex = 10
        Me.txtTukaCd.Text = "123"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(95, 83)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Nothing
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = False
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(53, 19)
        Me.txtHinBnrCd1.TabIndex = 4
        Me.txtHinBnrCd1.Text = "1234"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(13, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 19)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "通貨"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItiranHinBnr1
        '
        Me.lblItiranHinBnr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(13, 84)
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(83, 19)
        Me.lblItiranHinBnr1.TabIndex = 119
        Me.lblItiranHinBnr1.Text = "分類１"
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 19)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "品名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(13, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 19)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = "商品"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinCd_To
        '
        Me.txtHinCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_To.Format = "Aa9#"
        Me.txtHinCd_To.HighlightText = True
        Me.txtHinCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_To.Location = New System.Drawing.Point(256, 19)
        Me.txtHinCd_To.MaxLength = 14
        Me.txtHinCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_To.Name = "txtHinCd_To"
        Me.txtHinCd_To.orgInvalidCdClear = True
        Me.txtHinCd_To.orgLabelNm1 = Nothing
        Me.txtHinCd_To.orgLabelNm2 = Nothing
        Me.txtHinCd_To.orgLabelRm = Nothing
        Me.txtHinCd_To.orgNeedKeyDownSansyo = True
        Me.txtHinCd_To.orgNeedValidCheck = True
        Me.txtHinCd_To.orgNeedZaikoYou = False
        Me.txtHinCd_To.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_To.Size = New System.Drawing.Size(128, 19)
        Me.txtHinCd_To.TabIndex = 1
        Me.txtHinCd_To.Text = "12345678901234"
        '
        'txtHinCd_Fr
        '
        Me.txtHinCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd_Fr.Format = "Aa9#"
        Me.txtHinCd_Fr.HighlightText = True
        Me.txtHinCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_Fr.Location = New System.Drawing.Point(95, 18)
        Me.txtHinCd_Fr.MaxLength = 14
        Me.txtHinCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_Fr.Name = "txtHinCd_Fr"
        Me.txtHinCd_Fr.orgInvalidCdClear = True
        Me.txtHinCd_Fr.orgLabelNm1 = Nothing
        Me.txtHinCd_Fr.orgLabelNm2 = Nothing
        Me.txtHinCd_Fr.orgLabelRm = Nothing
        Me.txtHinCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtHinCd_Fr.orgNeedValidCheck = True
        Me.txtHinCd_Fr.orgNeedZaikoYou = False
        Me.txtHinCd_Fr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd_Fr.Size = New System.Drawing.Size(128, 19)
        Me.txtHinCd_Fr.TabIndex = 0
        Me.txtHinCd_Fr.Text = "12345678901234"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(343, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "※通貨別単価が登録されている商品のみ出力されます"
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(146, 247)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(125, 26)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "印刷(&P)"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnExcel
        '
        Me.btnExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnExcel.ForeColor = System.Drawing.Color.White
        Me.btnExcel.Location = New System.Drawing.Point(278, 247)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(125, 26)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "エクセル出力(&E)"
        Me.btnExcel.UseVisualStyleBackColor = False
        '
        'btnText
        '
        Me.btnText.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnText.ForeColor = System.Drawing.Color.White
        Me.btnText.Location = New System.Drawing.Point(409, 247)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(125, 26)
        Me.btnText.TabIndex = 7
        Me.btnText.Text = "テキスト出力(&T)"
        Me.btnText.UseVisualStyleBackColor = False
        '
        'pnlMojiCode
        '
        Me.pnlMojiCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMojiCode.Controls.Add(Me.radShift_JIS)
        Me.pnlMojiCode.Controls.Add(Me.radUTF8)
        Me.pnlMojiCode.Location = New System.Drawing.Point(208, 165)
        Me.pnlMojiCode.Name = "pnlMojiCode"
        Me.pnlMojiCode.Size = New System.Drawing.Size(220, 19)
        Me.pnlMojiCode.TabIndex = 12
        '
        'radShift_JIS
        '
        Me.radShift_JIS.AutoSize = True
        Me.radShift_JIS.Checked = True
        Me.radShift_JIS.Location = New System.Drawing.Point(9, 0)
        Me.radShift_JIS.Name = "radShift_JIS"
        Me.radShift_JIS.Size = New System.Drawing.Size(88, 17)
        Me.radShift_JIS.TabIndex = 19
        Me.radShift_JIS.TabStop = True
        Me.radShift_JIS.Text = "シフトJIS"
        Me.radShift_JIS.UseVisualStyleBackColor = True
        '
        'radUTF8
        '
        Me.radUTF8.AutoSize = True
        Me.radUTF8.Location = New System.Drawing.Point(113, 0)
        Me.radUTF8.Name = "radUTF8"
        Me.radUTF8.Size = New System.Drawing.Size(60, 17)
        Me.radUTF8.TabIndex = 20
        Me.radUTF8.Text = "UTF-8"
        Me.radUTF8.UseVisualStyleBackColor = True
        '
        'lblMojiCode_Title
        '
        Me.lblMojiCode_Title.AutoSize = True
        Me.lblMojiCode_Title.Location = New System.Drawing.Point(13, 168)
        Me.lblMojiCode_Title.Name = "lblMojiCode_Title"
        Me.lblMojiCode_Title.Size = New System.Drawing.Size(189, 13)
        Me.lblMojiCode_Title.TabIndex = 123
        Me.lblMojiCode_Title.Text = "テキスト出力時の文字コード"
        '
        'FRM_M67_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(561, 315)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M67_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷・出力設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtHinNm_Like, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMojiCode.ResumeLayout(False)
        Me.pnlMojiCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtHinNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents chkSiyoOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd6 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd5 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd4 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblItiranHinBnr1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtHinCd_To As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinCd_Fr As MiteRio.Ctl_GcCdBox
    Friend WithEvents pnlMojiCode As System.Windows.Forms.Panel
    Friend WithEvents radShift_JIS As MiteRio.Ctl_ColorRadio
    Friend WithEvents radUTF8 As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblMojiCode_Title As System.Windows.Forms.Label
End Class
