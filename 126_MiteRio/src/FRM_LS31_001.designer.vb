Partial Public Class FRM_LS31_001
    Inherits FRM_COM01_001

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
    Dim tipAppearance1 As FarPoint.Win.Spread.TipAppearance = New FarPoint.Win.Spread.TipAppearance()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.cboZeiSyutuHou = New MiteRio.Ctl_GcColorCombo(Me.components)
    Me.Label6 = New System.Windows.Forms.Label()
    Me.cboSirJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
    Me.chkKaiKake = New MiteRio.Ctl_ColorCheck()
    Me.chkMaeHarai = New MiteRio.Ctl_ColorCheck()
    Me.chkGenKin = New MiteRio.Ctl_ColorCheck()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.lblSihskRmTo = New System.Windows.Forms.Label()
    Me.txtSihskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
    Me.lblSihskRmFr = New System.Windows.Forms.Label()
    Me.txtSihskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
    Me.Label8 = New System.Windows.Forms.Label()
    Me.chkSirsk_Out = New MiteRio.Ctl_ColorCheck()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.lblSirskRmTo = New System.Windows.Forms.Label()
    Me.lblSirskRmFr = New System.Windows.Forms.Label()
    Me.txtSirskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
    Me.txtSirskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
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
    CType(Me.cboSirJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSirskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtSirskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'pnlFoot
    '
    Me.pnlFoot.Location = New System.Drawing.Point(0, 552)
    Me.pnlFoot.Size = New System.Drawing.Size(850, 42)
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
    Me.pnlTitle.Size = New System.Drawing.Size(850, 34)
    Me.lblFrmTitle.Text = "仕入先元帳"
    '
    'pnl1
    '
    Me.pnl1.Controls.Add(Me.spdMain)
    Me.pnl1.Controls.Add(Me.Panel1)
    Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl1.Location = New System.Drawing.Point(0, 34)
    Me.pnl1.Size = New System.Drawing.Size(850, 518)
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.Label9)
    Me.Panel1.Controls.Add(Me.cboZeiSyutuHou)
    Me.Panel1.Controls.Add(Me.Label6)
    Me.Panel1.Controls.Add(Me.cboSirJigyou)
    Me.Panel1.Controls.Add(Me.chkKaiKake)
    Me.Panel1.Controls.Add(Me.chkMaeHarai)
    Me.Panel1.Controls.Add(Me.chkGenKin)
    Me.Panel1.Controls.Add(Me.Label10)
    Me.Panel1.Controls.Add(Me.lblSihskRmTo)
    Me.Panel1.Controls.Add(Me.txtSihskCdTo)
    Me.Panel1.Controls.Add(Me.lblSihskRmFr)
    Me.Panel1.Controls.Add(Me.txtSihskCdFr)
    Me.Panel1.Controls.Add(Me.Label8)
    Me.Panel1.Controls.Add(Me.chkSirsk_Out)
    Me.Panel1.Controls.Add(Me.Label4)
    Me.Panel1.Controls.Add(Me.lblSirskRmTo)
    Me.Panel1.Controls.Add(Me.lblSirskRmFr)
    Me.Panel1.Controls.Add(Me.txtSirskCdTo)
    Me.Panel1.Controls.Add(Me.txtSirskCdFr)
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
    Me.Panel1.Size = New System.Drawing.Size(846, 163)
    Me.Panel1.TabIndex = 0
    '
    'Label9
    '
    Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label9.Location = New System.Drawing.Point(344, 71)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(77, 19)
    Me.Label9.TabIndex = 40
    Me.Label9.Text = "税表示"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cboZeiSyutuHou
    '
    Me.cboZeiSyutuHou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.cboZeiSyutuHou.DropDown.AllowResize = False
    Me.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboZeiSyutuHou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off
    SubItem1.Value = "一括税"
    ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
    SubItem2.Value = "調整税"
    ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
    Me.cboZeiSyutuHou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
    Me.cboZeiSyutuHou.ListHeaderPane.Visible = False
    Me.cboZeiSyutuHou.Location = New System.Drawing.Point(421, 71)
    Me.cboZeiSyutuHou.Name = "cboZeiSyutuHou"
    Me.cboZeiSyutuHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
    Me.cboZeiSyutuHou.Size = New System.Drawing.Size(126, 19)
    Me.cboZeiSyutuHou.TabIndex = 8
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label6.Location = New System.Drawing.Point(28, 71)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(125, 19)
    Me.Label6.TabIndex = 37
    Me.Label6.Text = "支払先の事業所"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cboSirJigyou
    '
    Me.cboSirJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.cboSirJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.cboSirJigyou.DropDown.AllowResize = False
    Me.cboSirJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboSirJigyou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.cboSirJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.cboSirJigyou.ListHeaderPane.Visible = False
    Me.cboSirJigyou.Location = New System.Drawing.Point(154, 71)
    Me.cboSirJigyou.Name = "cboSirJigyou"
    Me.cboSirJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
    Me.cboSirJigyou.Size = New System.Drawing.Size(126, 19)
    Me.cboSirJigyou.TabIndex = 7
    '
    'chkKaiKake
    '
    Me.chkKaiKake.AutoSize = True
    Me.chkKaiKake.Checked = True
    Me.chkKaiKake.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkKaiKake.Location = New System.Drawing.Point(427, 27)
    Me.chkKaiKake.Name = "chkKaiKake"
    Me.chkKaiKake.Size = New System.Drawing.Size(68, 17)
    Me.chkKaiKake.TabIndex = 2
    Me.chkKaiKake.Text = "買掛金"
    Me.chkKaiKake.UseVisualStyleBackColor = True
    Me.chkKaiKake.Visible = False
    '
    'chkMaeHarai
    '
    Me.chkMaeHarai.AutoSize = True
    Me.chkMaeHarai.Location = New System.Drawing.Point(501, 27)
    Me.chkMaeHarai.Name = "chkMaeHarai"
    Me.chkMaeHarai.Size = New System.Drawing.Size(68, 17)
    Me.chkMaeHarai.TabIndex = 3
    Me.chkMaeHarai.Text = "前払金"
    Me.chkMaeHarai.UseVisualStyleBackColor = True
    Me.chkMaeHarai.Visible = False
    '
    'chkGenKin
    '
    Me.chkGenKin.AutoSize = True
    Me.chkGenKin.Location = New System.Drawing.Point(575, 27)
    Me.chkGenKin.Name = "chkGenKin"
    Me.chkGenKin.Size = New System.Drawing.Size(54, 17)
    Me.chkGenKin.TabIndex = 4
    Me.chkGenKin.Text = "現金"
    Me.chkGenKin.UseVisualStyleBackColor = True
    Me.chkGenKin.Visible = False
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(390, 51)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(21, 13)
    Me.Label10.TabIndex = 36
    Me.Label10.Text = "～"
    '
    'lblSihskRmTo
    '
    Me.lblSihskRmTo.AutoSize = True
    Me.lblSihskRmTo.Location = New System.Drawing.Point(550, 51)
    Me.lblSihskRmTo.Name = "lblSihskRmTo"
    Me.lblSihskRmTo.Size = New System.Drawing.Size(147, 13)
    Me.lblSihskRmTo.TabIndex = 35
    Me.lblSihskRmTo.Text = "支払先略名ＫＫＫＫＱ"
    '
    'txtSihskCdTo
    '
    Me.txtSihskCdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtSihskCdTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
    Me.txtSihskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
    Me.txtSihskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtSihskCdTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
    Me.txtSihskCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtSihskCdTo.Format = "Aa9#"
    Me.txtSihskCdTo.HighlightText = True
    Me.txtSihskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSihskCdTo.Location = New System.Drawing.Point(418, 48)
    Me.txtSihskCdTo.MaxLength = 14
    Me.txtSihskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
    Me.txtSihskCdTo.Name = "txtSihskCdTo"
    Me.txtSihskCdTo.orgInvalidCdClear = True
    Me.txtSihskCdTo.orgLabelNm1 = Nothing
    Me.txtSihskCdTo.orgLabelNm2 = Nothing
    Me.txtSihskCdTo.orgLabelRm = Me.lblSihskRmTo
    Me.txtSihskCdTo.orgNeedKeyDownSansyo = True
    Me.txtSihskCdTo.orgNeedValidCheck = True
    Me.txtSihskCdTo.orgNeedZaikoYou = False
    Me.txtSihskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
    Me.txtSihskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
    Me.txtSihskCdTo.Size = New System.Drawing.Size(126, 19)
    Me.txtSihskCdTo.TabIndex = 6
    Me.txtSihskCdTo.Text = "12345678901234"
    '
    'lblSihskRmFr
    '
    Me.lblSihskRmFr.AutoSize = True
    Me.lblSihskRmFr.Location = New System.Drawing.Point(237, 51)
    Me.lblSihskRmFr.Name = "lblSihskRmFr"
    Me.lblSihskRmFr.Size = New System.Drawing.Size(147, 13)
    Me.lblSihskRmFr.TabIndex = 33
    Me.lblSihskRmFr.Text = "支払先略名ＫＫＫＫＱ"
    '
    'txtSihskCdFr
    '
    Me.txtSihskCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtSihskCdFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
    Me.txtSihskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
    Me.txtSihskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtSihskCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
    Me.txtSihskCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtSihskCdFr.Format = "Aa9#"
    Me.txtSihskCdFr.HighlightText = True
    Me.txtSihskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSihskCdFr.Location = New System.Drawing.Point(105, 48)
    Me.txtSihskCdFr.MaxLength = 14
    Me.txtSihskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
    Me.txtSihskCdFr.Name = "txtSihskCdFr"
    Me.txtSihskCdFr.orgInvalidCdClear = True
    Me.txtSihskCdFr.orgLabelNm1 = Nothing
    Me.txtSihskCdFr.orgLabelNm2 = Nothing
    Me.txtSihskCdFr.orgLabelRm = Me.lblSihskRmFr
    Me.txtSihskCdFr.orgNeedKeyDownSansyo = True
    Me.txtSihskCdFr.orgNeedValidCheck = True
    Me.txtSihskCdFr.orgNeedZaikoYou = False
    Me.txtSihskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
    Me.txtSihskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
    Me.txtSihskCdFr.Size = New System.Drawing.Size(126, 19)
    Me.txtSihskCdFr.TabIndex = 5
    Me.txtSihskCdFr.Text = "12345678901234"
    '
    'Label8
    '
    Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label8.Location = New System.Drawing.Point(28, 48)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(77, 19)
    Me.Label8.TabIndex = 31
    Me.Label8.Text = "支払先"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'chkSirsk_Out
    '
    Me.chkSirsk_Out.AutoSize = True
    Me.chkSirsk_Out.Location = New System.Drawing.Point(105, 96)
    Me.chkSirsk_Out.Name = "chkSirsk_Out"
    Me.chkSirsk_Out.Size = New System.Drawing.Size(110, 17)
    Me.chkSirsk_Out.TabIndex = 9
    Me.chkSirsk_Out.Text = "仕入先別出力"
    Me.chkSirsk_Out.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.Label4.Location = New System.Drawing.Point(344, 25)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(77, 19)
    Me.Label4.TabIndex = 22
    Me.Label4.Text = "対象"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.Label4.Visible = False
    '
    'lblSirskRmTo
    '
    Me.lblSirskRmTo.AutoSize = True
    Me.lblSirskRmTo.Location = New System.Drawing.Point(663, 97)
    Me.lblSirskRmTo.Name = "lblSirskRmTo"
    Me.lblSirskRmTo.Size = New System.Drawing.Size(147, 13)
    Me.lblSirskRmTo.TabIndex = 18
    Me.lblSirskRmTo.Text = "仕入先略名ＫＫＫＫＱ"
    '
    'lblSirskRmFr
    '
    Me.lblSirskRmFr.AutoSize = True
    Me.lblSirskRmFr.Location = New System.Drawing.Point(351, 97)
    Me.lblSirskRmFr.Name = "lblSirskRmFr"
    Me.lblSirskRmFr.Size = New System.Drawing.Size(147, 13)
    Me.lblSirskRmFr.TabIndex = 18
    Me.lblSirskRmFr.Text = "仕入先略名ＫＫＫＫＱ"
    '
    'txtSirskCdTo
    '
    Me.txtSirskCdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtSirskCdTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
    Me.txtSirskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
    Me.txtSirskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtSirskCdTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
    Me.txtSirskCdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtSirskCdTo.Format = "Aa9#"
    Me.txtSirskCdTo.HighlightText = True
    Me.txtSirskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSirskCdTo.Location = New System.Drawing.Point(531, 94)
    Me.txtSirskCdTo.MaxLength = 14
    Me.txtSirskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
    Me.txtSirskCdTo.Name = "txtSirskCdTo"
    Me.txtSirskCdTo.orgInvalidCdClear = True
    Me.txtSirskCdTo.orgLabelNm1 = Nothing
    Me.txtSirskCdTo.orgLabelNm2 = Nothing
    Me.txtSirskCdTo.orgLabelRm = Me.lblSirskRmTo
    Me.txtSirskCdTo.orgNeedKeyDownSansyo = True
    Me.txtSirskCdTo.orgNeedValidCheck = True
    Me.txtSirskCdTo.orgNeedZaikoYou = False
    Me.txtSirskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
    Me.txtSirskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
    Me.txtSirskCdTo.Size = New System.Drawing.Size(126, 19)
    Me.txtSirskCdTo.TabIndex = 11
    Me.txtSirskCdTo.Text = "12345678901234"
    '
    'txtSirskCdFr
    '
    Me.txtSirskCdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtSirskCdFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
    Me.txtSirskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
    Me.txtSirskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtSirskCdFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
    Me.txtSirskCdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtSirskCdFr.Format = "Aa9#"
    Me.txtSirskCdFr.HighlightText = True
    Me.txtSirskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSirskCdFr.Location = New System.Drawing.Point(218, 94)
    Me.txtSirskCdFr.MaxLength = 14
    Me.txtSirskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
    Me.txtSirskCdFr.Name = "txtSirskCdFr"
    Me.txtSirskCdFr.orgInvalidCdClear = True
    Me.txtSirskCdFr.orgLabelNm1 = Nothing
    Me.txtSirskCdFr.orgLabelNm2 = Nothing
    Me.txtSirskCdFr.orgLabelRm = Me.lblSirskRmFr
    Me.txtSirskCdFr.orgNeedKeyDownSansyo = True
    Me.txtSirskCdFr.orgNeedValidCheck = True
    Me.txtSirskCdFr.orgNeedZaikoYou = False
    Me.txtSirskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
    Me.txtSirskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
    Me.txtSirskCdFr.Size = New System.Drawing.Size(126, 19)
    Me.txtSirskCdFr.TabIndex = 10
    Me.txtSirskCdFr.Text = "12345678901234"
    '
    'txtKikanTo
    '
    Me.txtKikanTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtKikanTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
    Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtKikanTo.Location = New System.Drawing.Point(235, 25)
    Me.txtKikanTo.Name = "txtKikanTo"
    Me.txtKikanTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
    Me.txtKikanTo.orgMaxValue = "9999/12/31"
    Me.txtKikanTo.orgMinValue = "0001/01/01"
    Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
    Me.txtKikanTo.TabIndex = 1
    Me.txtKikanTo.Value = New Date(2010, 6, 30, 10, 20, 21, 0)
    '
    'txtKikanFr
    '
    Me.txtKikanFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
    Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.txtKikanFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
    Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
    Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtKikanFr.Location = New System.Drawing.Point(105, 25)
    Me.txtKikanFr.Name = "txtKikanFr"
    Me.txtKikanFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
    Me.txtKikanFr.orgMaxValue = "9999/12/31"
    Me.txtKikanFr.orgMinValue = "0001/01/01"
    Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
    Me.txtKikanFr.TabIndex = 0
    Me.txtKikanFr.Value = New Date(2010, 6, 30, 10, 20, 22, 0)
    '
    'btnSyosai
    '
    Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
    Me.btnSyosai.ForeColor = System.Drawing.Color.White
    Me.btnSyosai.Location = New System.Drawing.Point(677, 121)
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
    Me.btnSearch.Location = New System.Drawing.Point(571, 121)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(100, 27)
    Me.btnSearch.TabIndex = 13
    Me.btnSearch.Text = "集計(F1)"
    Me.btnSearch.UseVisualStyleBackColor = False
    '
    'chkPreview
    '
    Me.chkPreview.AutoSize = True
    Me.chkPreview.Location = New System.Drawing.Point(31, 127)
    Me.chkPreview.Name = "chkPreview"
    Me.chkPreview.Size = New System.Drawing.Size(152, 17)
    Me.chkPreview.TabIndex = 12
    Me.chkPreview.Text = "印刷プレビューあり"
    Me.chkPreview.UseVisualStyleBackColor = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(504, 97)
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
    Me.Label3.Location = New System.Drawing.Point(28, 94)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(77, 19)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "仕入先"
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
    Me.spdMain.Location = New System.Drawing.Point(0, 163)
    Me.spdMain.Name = "spdMain"
    Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
    Me.spdMain.Size = New System.Drawing.Size(846, 351)
    Me.spdMain.TabIndex = 0
    tipAppearance1.BackColor = System.Drawing.SystemColors.Info
    tipAppearance1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    tipAppearance1.ForeColor = System.Drawing.SystemColors.InfoText
    Me.spdMain.TextTipAppearance = tipAppearance1
    Me.spdMain.SetViewportLeftColumn(0, 0, 1)
    Me.spdMain.SetActiveViewport(0, 0, -1)
    '
    'spdMain_Sheet1
    '
    Me.spdMain_Sheet1.Reset()
    Me.spdMain_Sheet1.SheetName = "Sheet1"
    Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
    'Formulas and custom names must be loaded with R1C1 reference style
    Me.spdMain_Sheet1.ColumnCount = 17
    Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
    Me.spdMain_Sheet1.RowCount = 2
    Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
    Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "9999/99/99"
    Me.spdMain_Sheet1.Cells.Get(0, 1).Value = 999
    Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXXXQXXXXQXXX"
    Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
    Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(0, 13).ColumnSpan = 2
    Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
    Me.spdMain_Sheet1.Cells.Get(0, 14).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 0).Value = "99999999X"
    Me.spdMain_Sheet1.Cells.Get(1, 1).Value = "ＫＫＫ"
    Me.spdMain_Sheet1.Cells.Get(1, 2).ColumnSpan = 2
    Me.spdMain_Sheet1.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
    Me.spdMain_Sheet1.Cells.Get(1, 4).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 5).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 7).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 8).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 9).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 10).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 11).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 12).Value = 99999999999L
    Me.spdMain_Sheet1.Cells.Get(1, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
    Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
    Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
    Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
    Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
    Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "伝票日付"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "行No"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "ﾛｯﾄ連番"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "重量"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "重単"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "原単価区分"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "消費税"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "課税区分"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "前払残高"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "消込支払日"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).ColumnSpan = 2
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "直送先名１"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "DATA_TYPE"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "仕入伝票タイプ"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "伝票No"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "伝区"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 2
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "品名"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "ﾛｯﾄNo"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "数量"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "単位"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "単価"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "仕入金額"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "税込額"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "支払額"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "買掛残高"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "未消込金額"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "備考"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = CType(0, FarPoint.Win.Spread.CellVerticalAlignment)
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "ﾏｰｸ"
    Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "DATA_NO"
    Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
    Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
    Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
    Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 19.0!
    Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.Columns.Get(0).Label = "伝票No"
    Me.spdMain_Sheet1.Columns.Get(0).Width = 84.0!
    Me.spdMain_Sheet1.Columns.Get(1).Label = "伝区"
    Me.spdMain_Sheet1.Columns.Get(1).Width = 57.0!
    Me.spdMain_Sheet1.Columns.Get(2).Label = "品名"
    Me.spdMain_Sheet1.Columns.Get(2).Width = 115.0!
    Me.spdMain_Sheet1.Columns.Get(3).Width = 175.0!
    Me.spdMain_Sheet1.Columns.Get(4).Label = "ﾛｯﾄNo"
    Me.spdMain_Sheet1.Columns.Get(4).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(5).Label = "数量"
    Me.spdMain_Sheet1.Columns.Get(5).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(6).Label = "単位"
    Me.spdMain_Sheet1.Columns.Get(6).Width = 39.0!
    Me.spdMain_Sheet1.Columns.Get(7).Label = "単価"
    Me.spdMain_Sheet1.Columns.Get(7).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(8).Label = "仕入金額"
    Me.spdMain_Sheet1.Columns.Get(8).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(9).Label = "税込額"
    Me.spdMain_Sheet1.Columns.Get(9).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(10).Label = "支払額"
    Me.spdMain_Sheet1.Columns.Get(10).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(11).Label = "買掛残高"
    Me.spdMain_Sheet1.Columns.Get(11).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(12).Label = "未消込金額"
    Me.spdMain_Sheet1.Columns.Get(12).Width = 100.0!
    Me.spdMain_Sheet1.Columns.Get(13).Label = "備考"
    Me.spdMain_Sheet1.Columns.Get(13).Width = 280.0!
    Me.spdMain_Sheet1.Columns.Get(14).Label = "ﾏｰｸ"
    Me.spdMain_Sheet1.Columns.Get(14).Width = 41.0!
    Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
    Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spdMain_Sheet1.DefaultStyle.Locked = False
    Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
    Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
    Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
    Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
    Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
    Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
    Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.FrozenColumnCount = 1
    Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
    Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.Protect = True
    Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
    Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
    Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
    Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
    Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
    Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
    Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
    Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
    Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
    Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
    Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
    Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = CType(2, FarPoint.Win.Spread.CellVerticalAlignment)
    Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.White)
    Me.spdMain_Sheet1.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
    Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
    '
    'XlsxReport1
    '
    Me.XlsxReport1.TemporaryPath = Nothing
    '
    'FRM_LS31_001
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(850, 594)
    Me.Name = "FRM_LS31_001"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.pnlFoot.ResumeLayout(False)
    Me.pnlTitle.ResumeLayout(False)
    Me.pnlTitle.PerformLayout()
    Me.pnl1.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboSirJigyou, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSirskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtSirskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
