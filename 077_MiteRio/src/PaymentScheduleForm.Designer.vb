<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentScheduleForm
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
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.lblSihskRmTo = New System.Windows.Forms.Label()
        Me.lblSihskRmFr = New System.Windows.Forms.Label()
        Me.txtSihskCdTo = New Ctl_GcCdBox(Me.components)
        Me.txtSihskCdFr = New Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkShowAddShaDen = New Ctl_ColorCheck()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboTyohyo = New Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlSihaDenInfo = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnNone = New System.Windows.Forms.Button()
        Me.lblSihaKyoka1 = New System.Windows.Forms.Label()
        Me.lblSihaKyoka2 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSihaDenInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF5 - btnF11
        '
        Me.btnF5.Text = "支払作成"
        Me.btnF6.Text = ""
        Me.btnF7.Text = ""
        Me.btnF11.Text = "エクセル"
        Me.btnF8.Text = ""
        Me.btnF10.Text = "印刷"
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "支払予定表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlSihaDenInfo)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.lblSihskRmTo)
        Me.Panel1.Controls.Add(Me.lblSihskRmFr)
        Me.Panel1.Controls.Add(Me.txtSihskCdTo)
        Me.Panel1.Controls.Add(Me.txtSihskCdFr)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkShowAddShaDen)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 150)
        Me.Panel1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label12.Location = New System.Drawing.Point(37, 92)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 19)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "支払先の事業所"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(163, 92)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 5
        '
        'lblSihskRmTo
        '
        Me.lblSihskRmTo.AutoSize = True
        Me.lblSihskRmTo.Location = New System.Drawing.Point(559, 73)
        Me.lblSihskRmTo.Name = "lblSihskRmTo"
        Me.lblSihskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRmTo.TabIndex = 18
        Me.lblSihskRmTo.Text = "支払先略名ＫＫＫＫＱ"
        '
        'lblSihskRmFr
        '
        Me.lblSihskRmFr.AutoSize = True
        Me.lblSihskRmFr.Location = New System.Drawing.Point(247, 73)
        Me.lblSihskRmFr.Name = "lblSihskRmFr"
        Me.lblSihskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblSihskRmFr.TabIndex = 18
        Me.lblSihskRmFr.Text = "支払先略名ＫＫＫＫＱ"
        '
        'txtSihskCdTo
        '
        Me.txtSihskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSihskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.txtSihskCdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSihskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSihskCdTo.Format = "Aa9#"
        Me.txtSihskCdTo.HighlightText = True
        Me.txtSihskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdTo.Location = New System.Drawing.Point(427, 70)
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
        Me.txtSihskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCdTo.TabIndex = 4
        Me.txtSihskCdTo.Text = "12345678901234"
        '
        'txtSihskCdFr
        '
        Me.txtSihskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSihskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSihskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSihskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSihskCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.txtSihskCdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSihskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSihskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSihskCdFr.Format = "Aa9#"
        Me.txtSihskCdFr.HighlightText = True
        Me.txtSihskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSihskCdFr.Location = New System.Drawing.Point(114, 70)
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
        Me.txtSihskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSihskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtSihskCdFr.TabIndex = 3
        Me.txtSihskCdFr.Text = "12345678901234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.txtKikanTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(244, 47)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = " "c
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.Spin.AllowSpin = False
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.txtKikanFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 47)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = " "c
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.Spin.AllowSpin = False
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 111)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 9
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 111)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkShowAddShaDen
        '
        Me.chkShowAddShaDen.AutoSize = True
        Me.chkShowAddShaDen.Location = New System.Drawing.Point(250, 117)
        Me.chkShowAddShaDen.Name = "chkShowAddShaDen"
        Me.chkShowAddShaDen.Size = New System.Drawing.Size(166, 17)
        Me.chkShowAddShaDen.TabIndex = 7
        Me.chkShowAddShaDen.Text = "支払作成チェック表示"
        Me.chkShowAddShaDen.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 117)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 6
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.cboTyohyo.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "支払予定日・支払先コード順"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "支払先コード・支払予定日順"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        SubItem3.Value = "主担当者別支払予定日・支払先コード順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "主担当者別支払先コード・支払予定日順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        SubItem5.Value = "支払予定日・支払先カナ順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "支払先カナ・支払予定日順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        SubItem7.Value = "主担当者別支払予定日・支払先カナ順"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "主担当者別支払先カナ・支払予定日順"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        Me.cboTyohyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2, ListItem3, ListItem4, ListItem5, ListItem6, ListItem7, ListItem8})
        Me.cboTyohyo.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(219, 255, 150)
        Me.cboTyohyo.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(114, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(307, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label3.Location = New System.Drawing.Point(37, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "支払先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "支払予定日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0"
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.Location = New System.Drawing.Point(0, 301)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 185)
        Me.spdMain.TabIndex = 2
        Me.spdMain.SetViewportLeftColumn(0, 0, 6)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 15
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "支払予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "支払先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "支払先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "支払予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "支払" & vbCrLf & "作成"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "支払予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).ColumnSpan = 6
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "支払方法"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "支払締日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "主担当者コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "主担当者略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "支払予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "振込"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "現金"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "手形"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "小切手"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "口座振替"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "その他"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.Columns.Get(2).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(6).Width = 39.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "支払予定額"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "振込"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "現金"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "手形"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "小切手"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "口座振替"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "その他"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(14).Width = 80.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.FrozenColumnCount = 6
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51)
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'pnlSihaDenInfo
        '
        Me.pnlSihaDenInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSihaDenInfo.Controls.Add(Me.lblSihaKyoka2)
        Me.pnlSihaDenInfo.Controls.Add(Me.lblSihaKyoka1)
        Me.pnlSihaDenInfo.Controls.Add(Me.Label11)
        Me.pnlSihaDenInfo.Controls.Add(Me.Label8)
        Me.pnlSihaDenInfo.Controls.Add(Me.Label10)
        Me.pnlSihaDenInfo.Controls.Add(Me.Label9)
        Me.pnlSihaDenInfo.Controls.Add(Me.Label6)
        Me.pnlSihaDenInfo.Controls.Add(Me.btnAll)
        Me.pnlSihaDenInfo.Controls.Add(Me.btnNone)
        Me.pnlSihaDenInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSihaDenInfo.Location = New System.Drawing.Point(0, 150)
        Me.pnlSihaDenInfo.Name = "pnlSihaDenInfo"
        Me.pnlSihaDenInfo.Size = New System.Drawing.Size(788, 151)
        Me.pnlSihaDenInfo.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(27, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(385, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "・海外の仕入先はこの画面から支払伝票を作成できません。"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(27, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(497, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "・支払方法が「その他」の支払予定額については支払伝票は作成されません。"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(27, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(567, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "　（※が表示されている場合、登録済み支払伝票の支払金額が支払予定額と不一致です）"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(27, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(833, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "・既に支払日・支払先が一致する支払伝票がある場合は支払伝票は作成できません。支払作成欄に「済」「済※」が表示されます。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "【支払作成について】"
        '
        'btnAll
        '
        Me.btnAll.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnAll.ForeColor = System.Drawing.Color.White
        Me.btnAll.Location = New System.Drawing.Point(570, 117)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(100, 27)
        Me.btnAll.TabIndex = 7
        Me.btnAll.Text = "全て選択(&A)"
        Me.btnAll.UseVisualStyleBackColor = False
        '
        'btnNone
        '
        Me.btnNone.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnNone.ForeColor = System.Drawing.Color.White
        Me.btnNone.Location = New System.Drawing.Point(676, 117)
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(100, 27)
        Me.btnNone.TabIndex = 8
        Me.btnNone.Text = "全て解除(&C)"
        Me.btnNone.UseVisualStyleBackColor = False
        '
        'lblSihaKyoka1
        '
        Me.lblSihaKyoka1.AutoSize = True
        Me.lblSihaKyoka1.Location = New System.Drawing.Point(26, 90)
        Me.lblSihaKyoka1.Name = "lblSihaKyoka1"
        Me.lblSihaKyoka1.Size = New System.Drawing.Size(595, 13)
        Me.lblSihaKyoka1.TabIndex = 20
        Me.lblSihaKyoka1.Text = "・支払予定日から算出される支払締日が締切済期間にある場合は支払伝票は作成できません。" & vbCrLf
        '
        'lblSihaKyoka2
        '
        Me.lblSihaKyoka2.AutoSize = True
        Me.lblSihaKyoka2.Location = New System.Drawing.Point(26, 105)
        Me.lblSihaKyoka2.Name = "lblSihaKyoka2"
        Me.lblSihaKyoka2.Size = New System.Drawing.Size(273, 13)
        Me.lblSihaKyoka2.TabIndex = 21
        Me.lblSihaKyoka2.Text = "　支払作成欄に「締済」が表示されます。"
        '
        'PaymentScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "PaymentScheduleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSihaDenInfo.ResumeLayout(False)
        Me.pnlSihaDenInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSihskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdFr As Ctl_GcCdBox
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSihskCdTo As Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSihskRmTo As System.Windows.Forms.Label
    Friend WithEvents chkShowAddShaDen As Ctl_ColorCheck
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlSihaDenInfo As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents btnNone As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblSihaKyoka2 As System.Windows.Forms.Label
    Friend WithEvents lblSihaKyoka1 As System.Windows.Forms.Label
End Class
