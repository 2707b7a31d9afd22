Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VBReport


Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkGenkin = New MiteRio.Ctl_ColorCheck()
        Me.chkMaeUke = New MiteRio.Ctl_ColorCheck()
        Me.chkUriKake = New MiteRio.Ctl_ColorCheck()
        Me.chkToksk_Out = New MiteRio.Ctl_ColorCheck()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSeqskRmTo = New System.Windows.Forms.Label()
        Me.txtSeqskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRmFr = New System.Windows.Forms.Label()
        Me.txtSeqskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.lblTokskRmFr = New System.Windows.Forms.Label()
        Me.txtTokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 564)
        Me.pnlFoot.Size = New System.Drawing.Size(852, 42)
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
        Me.btnF12.TabIndex = 92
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
        Me.btnF10.TabIndex = 91
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(852, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "得意先元帳"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(852, 530)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cboZeiSyutuHou)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cboTokJigyou)
        Me.Panel1.Controls.Add(Me.chkGenkin)
        Me.Panel1.Controls.Add(Me.chkMaeUke)
        Me.Panel1.Controls.Add(Me.chkUriKake)
        Me.Panel1.Controls.Add(Me.chkToksk_Out)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lblSeqskRmTo)
        Me.Panel1.Controls.Add(Me.txtSeqskCdTo)
        Me.Panel1.Controls.Add(Me.lblSeqskRmFr)
        Me.Panel1.Controls.Add(Me.txtSeqskCdFr)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lblTokskRmTo)
        Me.Panel1.Controls.Add(Me.lblTokskRmFr)
        Me.Panel1.Controls.Add(Me.txtTokskCdTo)
        Me.Panel1.Controls.Add(Me.txtTokskCdFr)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(848, 171)
        Me.Panel1.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(351, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "税表示"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboZeiSyutuHou
        '
        Me.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZeiSyutuHou.DropDown.AllowResize = False
        Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeiSyutuHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "一括税"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "調整税"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
        Me.cboZeiSyutuHou.Location = New System.Drawing.Point(428, 74)
        Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
        Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZeiSyutuHou.Size = New System.Drawing.Size(126, 19)
        Me.cboZeiSyutuHou.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(28, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 19)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "請求先の事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTokJigyou
        '
        Me.cboTokJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTokJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTokJigyou.DropDown.AllowResize = False
        Me.cboTokJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTokJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTokJigyou.ListHeaderPane.Visible = False
        Me.cboTokJigyou.Location = New System.Drawing.Point(154, 74)
        Me.cboTokJigyou.Name = "cboTokJigyou"
        Me.cboTokJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTokJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboTokJigyou.TabIndex = 7
        '
        'chkGenkin
        '
        Me.chkGenkin.AutoSize = True
        Me.chkGenkin.Location = New System.Drawing.Point(583, 28)
        Me.chkGenkin.Name = "chkGenkin"
        Me.chkGenkin.Size = New System.Drawing.Size(54, 17)
        Me.chkGenkin.TabIndex = 4
        Me.chkGenkin.Text = "現金"
        Me.chkGenkin.UseVisualStyleBackColor = True
        Me.chkGenkin.Visible = False
        '
        'chkMaeUke
        '
        Me.chkMaeUke.AutoSize = True
        Me.chkMaeUke.Location = New System.Drawing.Point(509, 28)
        Me.chkMaeUke.Name = "chkMaeUke"
        Me.chkMaeUke.Size = New System.Drawing.Size(68, 17)
        Me.chkMaeUke.TabIndex = 3
        Me.chkMaeUke.Text = "前受金"
        Me.chkMaeUke.UseVisualStyleBackColor = True
        Me.chkMaeUke.Visible = False
        '
        'chkUriKake
        '
        Me.chkUriKake.AutoSize = True
        Me.chkUriKake.Checked = True
        Me.chkUriKake.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUriKake.Location = New System.Drawing.Point(435, 28)
        Me.chkUriKake.Name = "chkUriKake"
        Me.chkUriKake.Size = New System.Drawing.Size(68, 17)
        Me.chkUriKake.TabIndex = 2
        Me.chkUriKake.Text = "売掛金"
        Me.chkUriKake.UseVisualStyleBackColor = True
        Me.chkUriKake.Visible = False
        '
        'chkToksk_Out
        '
        Me.chkToksk_Out.AutoSize = True
        Me.chkToksk_Out.Location = New System.Drawing.Point(105, 100)
        Me.chkToksk_Out.Name = "chkToksk_Out"
        Me.chkToksk_Out.Size = New System.Drawing.Size(110, 17)
        Me.chkToksk_Out.TabIndex = 9
        Me.chkToksk_Out.Text = "得意先別出力"
        Me.chkToksk_Out.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(390, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "～"
        '
        'lblSeqskRmTo
        '
        Me.lblSeqskRmTo.AutoSize = True
        Me.lblSeqskRmTo.Location = New System.Drawing.Point(550, 53)
        Me.lblSeqskRmTo.Name = "lblSeqskRmTo"
        Me.lblSeqskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRmTo.TabIndex = 27
        Me.lblSeqskRmTo.Text = "請求先略名ＫＫＫＫＱ"
        '
        'txtSeqskCdTo
        '
        Me.txtSeqskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSeqskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCdTo.Format = "Aa9#"
        Me.txtSeqskCdTo.HighlightText = True
        Me.txtSeqskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdTo.Location = New System.Drawing.Point(418, 50)
        Me.txtSeqskCdTo.MaxLength = 14
        Me.txtSeqskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdTo.Name = "txtSeqskCdTo"
        Me.txtSeqskCdTo.orgInvalidCdClear = True
        Me.txtSeqskCdTo.orgLabelNm1 = Nothing
        Me.txtSeqskCdTo.orgLabelNm2 = Nothing
        Me.txtSeqskCdTo.orgLabelRm = Me.lblSeqskRmTo
        Me.txtSeqskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdTo.orgNeedValidCheck = True
        Me.txtSeqskCdTo.orgNeedZaikoYou = False
        Me.txtSeqskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtSeqskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtSeqskCdTo.TabIndex = 6
        Me.txtSeqskCdTo.Text = "12345678901234"
        '
        'lblSeqskRmFr
        '
        Me.lblSeqskRmFr.AutoSize = True
        Me.lblSeqskRmFr.Location = New System.Drawing.Point(237, 53)
        Me.lblSeqskRmFr.Name = "lblSeqskRmFr"
        Me.lblSeqskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblSeqskRmFr.TabIndex = 25
        Me.lblSeqskRmFr.Text = "請求先略名ＫＫＫＫＱ"
        '
        'txtSeqskCdFr
        '
        Me.txtSeqskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSeqskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeqskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCdFr.Format = "Aa9#"
        Me.txtSeqskCdFr.HighlightText = True
        Me.txtSeqskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCdFr.Location = New System.Drawing.Point(105, 50)
        Me.txtSeqskCdFr.MaxLength = 14
        Me.txtSeqskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCdFr.Name = "txtSeqskCdFr"
        Me.txtSeqskCdFr.orgInvalidCdClear = True
        Me.txtSeqskCdFr.orgLabelNm1 = Nothing
        Me.txtSeqskCdFr.orgLabelNm2 = Nothing
        Me.txtSeqskCdFr.orgLabelRm = Me.lblSeqskRmFr
        Me.txtSeqskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSeqskCdFr.orgNeedValidCheck = True
        Me.txtSeqskCdFr.orgNeedZaikoYou = False
        Me.txtSeqskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeqskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtSeqskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtSeqskCdFr.TabIndex = 5
        Me.txtSeqskCdFr.Text = "12345678901234"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(28, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "請求先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(352, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "対象"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(663, 101)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.TabIndex = 18
        Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(351, 101)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 18
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtTokskCdTo
        '
        Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCdTo.Format = "Aa9#"
        Me.txtTokskCdTo.HighlightText = True
        Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdTo.Location = New System.Drawing.Point(531, 98)
        Me.txtTokskCdTo.MaxLength = 14
        Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.orgInvalidCdClear = True
        Me.txtTokskCdTo.orgLabelNm1 = Nothing
        Me.txtTokskCdTo.orgLabelNm2 = Nothing
        Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokskCdTo.orgNeedValidCheck = True
        Me.txtTokskCdTo.orgNeedZaikoYou = False
        Me.txtTokskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdTo.TabIndex = 11
        Me.txtTokskCdTo.Text = "12345678901234"
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(218, 98)
        Me.txtTokskCdFr.MaxLength = 14
        Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdFr.Name = "txtTokskCdFr"
        Me.txtTokskCdFr.orgInvalidCdClear = True
        Me.txtTokskCdFr.orgLabelNm1 = Nothing
        Me.txtTokskCdFr.orgLabelNm2 = Nothing
        Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
        Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokskCdFr.orgNeedValidCheck = True
        Me.txtTokskCdFr.orgNeedZaikoYou = False
        Me.txtTokskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdFr.TabIndex = 10
        Me.txtTokskCdFr.Text = "1234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(235, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 6, 29, 18, 33, 28, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(105, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 6, 29, 18, 33, 29, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 125)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 14
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 125)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(31, 131)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 12
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(504, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(210, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(28, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(28, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 171)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(848, 355)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 1)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 16
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = 999
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 13).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 14).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 0).Value = "99999999X"
        Me.spdMain_Sheet1.Cells.Get(1, 1).Value = "ＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(1, 2).ColumnSpan = 2
        Me.spdMain_Sheet1.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 4).Value = "XXXXXXXXXQXX"
        Me.spdMain_Sheet1.Cells.Get(1, 5).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 7).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 8).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 9).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 10).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 11).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 12).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "伝票日付"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "ﾛｯﾄ連番"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "重量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "重単"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "単価区分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "消費税"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "課税区分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "前受残高"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "消込入金日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "納入先名１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "DATA_TYPE"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "伝区"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "ﾛｯﾄNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "単位"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "売上金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "税込額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "入金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "売掛残高"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "未消込額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "備考"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "ﾏｰｸ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "DATA_NO"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 19.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Columns.Get(0).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "伝区"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 57.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "品名"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 115.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 175.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "ﾛｯﾄNo"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "単位"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 39.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "売上金額"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "税込額"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "入金額"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "売掛残高"
        Me.spdMain_Sheet1.Columns.Get(11).Locked = False
        Me.spdMain_Sheet1.Columns.Get(11).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "未消込額"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "備考"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 273.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "ﾏｰｸ"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 37.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.FrozenColumnCount = 1
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDotDot, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White)
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.DashDotDot, System.Drawing.Color.White)
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LU31_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(852, 606)
        Me.Name = "FRM_LU31_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
