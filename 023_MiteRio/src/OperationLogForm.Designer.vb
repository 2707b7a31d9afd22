<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OperationLogForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OperationLogForm))
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.lblSaveLogM = New System.Windows.Forms.Label()
        Me.txtOpeYmdFr = New Ctl_GcColorDate(Me.components)
        Me.btnLogTerm = New System.Windows.Forms.Button()
        Me.lblTntRm = New System.Windows.Forms.Label()
        Me.txtLogTanCd = New Ctl_GcCdBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOpeYmdTo = New Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.btnSyousai = New System.Windows.Forms.Button()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOpeKbn = New Ctl_GcColorText(Me.components)
        Me.txtTanID = New Ctl_GcColorText(Me.components)
        Me.txtPGID = New Ctl_GcColorText(Me.components)
        Me.txtMenuNm = New Ctl_GcColorText(Me.components)
        Me.txtCliNm = New Ctl_GcColorText(Me.components)
        Me.chkASLog = New Ctl_ColorCheck()
        Me.chkC16Log = New Ctl_ColorCheck()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.grpKekka = New System.Windows.Forms.GroupBox()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.SearchPanel.SuspendLayout()
        CType(Me.txtOpeYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOpeYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken1.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        CType(Me.txtOpeKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPGID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMenuNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCliNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKekka.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(900, 42)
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(900, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "操作ログ"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKekka)
        Me.pnl1.Controls.Add(Me.grpJoken1)
        Me.pnl1.Controls.Add(Me.SearchPanel)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(900, 490)
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.lblSaveLogM)
        Me.SearchPanel.Controls.Add(Me.txtOpeYmdFr)
        Me.SearchPanel.Controls.Add(Me.btnLogTerm)
        Me.SearchPanel.Controls.Add(Me.lblTntRm)
        Me.SearchPanel.Controls.Add(Me.txtLogTanCd)
        Me.SearchPanel.Controls.Add(Me.Label2)
        Me.SearchPanel.Controls.Add(Me.lblEstDate)
        Me.SearchPanel.Controls.Add(Me.Label3)
        Me.SearchPanel.Controls.Add(Me.txtOpeYmdTo)
        Me.SearchPanel.Controls.Add(Me.btnSearch)
        Me.SearchPanel.Controls.Add(Me.Label1)
        Me.SearchPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchPanel.Location = New System.Drawing.Point(0, 0)
        Me.SearchPanel.Name = "SearchPanel"
        Me.SearchPanel.Size = New System.Drawing.Size(896, 84)
        Me.SearchPanel.TabIndex = 0
        '
        'lblSaveLogM
        '
        Me.lblSaveLogM.AutoSize = True
        Me.lblSaveLogM.Location = New System.Drawing.Point(727, 6)
        Me.lblSaveLogM.Name = "lblSaveLogM"
        Me.lblSaveLogM.Size = New System.Drawing.Size(147, 13)
        Me.lblSaveLogM.TabIndex = 57
        Me.lblSaveLogM.Text = "ログ保持期間：未設定"
        '
        'txtOpeYmdFr
        '
        Me.txtOpeYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtOpeYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOpeYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtOpeYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Anytime
        Me.txtOpeYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOpeYmdFr.Location = New System.Drawing.Point(136, 47)
        Me.txtOpeYmdFr.Name = "txtOpeYmdFr"
        Me.txtOpeYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Message
        Me.txtOpeYmdFr.orgMaxValue = "9999/12/31"
        Me.txtOpeYmdFr.orgMinValue = "0001/01/01"
        Me.txtOpeYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtOpeYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtOpeYmdFr.Spin.AllowSpin = False
        Me.txtOpeYmdFr.TabIndex = 2
        Me.txtOpeYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'btnLogTerm
        '
        Me.btnLogTerm.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnLogTerm.ForeColor = System.Drawing.Color.White
        Me.btnLogTerm.Location = New System.Drawing.Point(722, 22)
        Me.btnLogTerm.Name = "btnLogTerm"
        Me.btnLogTerm.Size = New System.Drawing.Size(166, 22)
        Me.btnLogTerm.TabIndex = 56
        Me.btnLogTerm.Text = "ログ保持期間(&L)"
        Me.btnLogTerm.UseVisualStyleBackColor = False
        '
        'lblTntRm
        '
        Me.lblTntRm.AutoSize = True
        Me.lblTntRm.Location = New System.Drawing.Point(197, 26)
        Me.lblTntRm.Name = "lblTntRm"
        Me.lblTntRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTntRm.TabIndex = 55
        Me.lblTntRm.Text = "担当略名"
        '
        'txtLogTanCd
        '
        Me.txtLogTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtLogTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtLogTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Single
        Me.txtLogTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLogTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtLogTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtLogTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtLogTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtLogTanCd.Format = "Aa9#"
        Me.txtLogTanCd.HighlightText = True
        Me.txtLogTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLogTanCd.Location = New System.Drawing.Point(136, 23)
        Me.txtLogTanCd.MaxLength = 4
        Me.txtLogTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtLogTanCd.Name = "txtLogTanCd"
        Me.txtLogTanCd.orgInvalidCdClear = True
        Me.txtLogTanCd.orgLabelNm1 = Nothing
        Me.txtLogTanCd.orgLabelNm2 = Nothing
        Me.txtLogTanCd.orgLabelRm = Me.lblTntRm
        Me.txtLogTanCd.orgNeedKeyDownSansyo = True
        Me.txtLogTanCd.orgNeedValidCheck = True
        Me.txtLogTanCd.orgNeedZaikoYou = False
        Me.txtLogTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtLogTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtLogTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtLogTanCd.TabIndex = 1
        Me.txtLogTanCd.Text = "1234"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(25, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 19)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "ログイン担当者"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(25, 47)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(112, 19)
        Me.lblEstDate.TabIndex = 40
        Me.lblEstDate.Text = "操作日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(233, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "～"
        '
        'txtOpeYmdTo
        '
        Me.txtOpeYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtOpeYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOpeYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtOpeYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Anytime
        Me.txtOpeYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOpeYmdTo.Location = New System.Drawing.Point(257, 47)
        Me.txtOpeYmdTo.Name = "txtOpeYmdTo"
        Me.txtOpeYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Message
        Me.txtOpeYmdTo.orgMaxValue = "9999/12/31"
        Me.txtOpeYmdTo.orgMinValue = "0001/01/01"
        Me.txtOpeYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtOpeYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtOpeYmdTo.Spin.AllowSpin = False
        Me.txtOpeYmdTo.TabIndex = 3
        Me.txtOpeYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 47)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 22)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索条件"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'grpJoken1
        '
        Me.grpJoken1.Controls.Add(Me.btnSyousai)
        Me.grpJoken1.Controls.Add(Me.pnlJoken)
        Me.grpJoken1.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken1.Location = New System.Drawing.Point(0, 84)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(896, 109)
        Me.grpJoken1.TabIndex = 3
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "詳細条件"
        '
        'btnSyousai
        '
        Me.btnSyousai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyousai.ForeColor = System.Drawing.Color.White
        Me.btnSyousai.Location = New System.Drawing.Point(72, -1)
        Me.btnSyousai.Name = "btnSyousai"
        Me.btnSyousai.Size = New System.Drawing.Size(82, 22)
        Me.btnSyousai.TabIndex = 57
        Me.btnSyousai.Text = "非表示"
        Me.btnSyousai.UseVisualStyleBackColor = False
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.Label10)
        Me.pnlJoken.Controls.Add(Me.txtOpeKbn)
        Me.pnlJoken.Controls.Add(Me.txtTanID)
        Me.pnlJoken.Controls.Add(Me.txtPGID)
        Me.pnlJoken.Controls.Add(Me.txtMenuNm)
        Me.pnlJoken.Controls.Add(Me.txtCliNm)
        Me.pnlJoken.Controls.Add(Me.chkASLog)
        Me.pnlJoken.Controls.Add(Me.chkC16Log)
        Me.pnlJoken.Controls.Add(Me.Label8)
        Me.pnlJoken.Controls.Add(Me.Label7)
        Me.pnlJoken.Controls.Add(Me.Label6)
        Me.pnlJoken.Controls.Add(Me.Label5)
        Me.pnlJoken.Controls.Add(Me.Label4)
        Me.pnlJoken.Controls.Add(Me.Label9)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(890, 90)
        Me.pnlJoken.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(211, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Text = "を含む"
        '
        'txtOpeKbn
        '
        Me.txtOpeKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtOpeKbn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtOpeKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOpeKbn.DropDown.AllowDrop = False
        Me.txtOpeKbn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtOpeKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtOpeKbn.HighlightText = True
        Me.txtOpeKbn.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtOpeKbn.Location = New System.Drawing.Point(572, 17)
        Me.txtOpeKbn.MaxLength = 20
        Me.txtOpeKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtOpeKbn.Name = "txtOpeKbn"
        Me.txtOpeKbn.Size = New System.Drawing.Size(77, 19)
        Me.txtOpeKbn.TabIndex = 76
        Me.txtOpeKbn.Text = "XXXXXXXXQ"
        '
        'txtTanID
        '
        Me.txtTanID.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtTanID.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTanID.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanID.DropDown.AllowDrop = False
        Me.txtTanID.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtTanID.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtTanID.HighlightText = True
        Me.txtTanID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTanID.Location = New System.Drawing.Point(355, 41)
        Me.txtTanID.MaxLength = 8
        Me.txtTanID.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtTanID.Name = "txtTanID"
        Me.txtTanID.Size = New System.Drawing.Size(77, 19)
        Me.txtTanID.TabIndex = 78
        Me.txtTanID.Text = "XXXXXXXX"
        '
        'txtPGID
        '
        Me.txtPGID.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtPGID.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtPGID.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPGID.DropDown.AllowDrop = False
        Me.txtPGID.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtPGID.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtPGID.HighlightText = True
        Me.txtPGID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPGID.Location = New System.Drawing.Point(355, 17)
        Me.txtPGID.MaxLength = 10
        Me.txtPGID.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtPGID.Name = "txtPGID"
        Me.txtPGID.Size = New System.Drawing.Size(77, 19)
        Me.txtPGID.TabIndex = 75
        Me.txtPGID.Text = "XXXXXXXXQ"
        '
        'txtMenuNm
        '
        Me.txtMenuNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtMenuNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtMenuNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMenuNm.DropDown.AllowDrop = False
        Me.txtMenuNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtMenuNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtMenuNm.HighlightText = True
        Me.txtMenuNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMenuNm.Location = New System.Drawing.Point(102, 41)
        Me.txtMenuNm.MaxLength = 30
        Me.txtMenuNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtMenuNm.Name = "txtMenuNm"
        Me.txtMenuNm.Size = New System.Drawing.Size(109, 19)
        Me.txtMenuNm.TabIndex = 77
        Me.txtMenuNm.Text = "XXXXXXXXQ"
        '
        'txtCliNm
        '
        Me.txtCliNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtCliNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtCliNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCliNm.DropDown.AllowDrop = False
        Me.txtCliNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Always
        Me.txtCliNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtCliNm.HighlightText = True
        Me.txtCliNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCliNm.Location = New System.Drawing.Point(102, 17)
        Me.txtCliNm.MaxLength = 30
        Me.txtCliNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtCliNm.Name = "txtCliNm"
        Me.txtCliNm.Size = New System.Drawing.Size(109, 19)
        Me.txtCliNm.TabIndex = 74
        Me.txtCliNm.Text = "XXXXXXXXQ"
        '
        'chkASLog
        '
        Me.chkASLog.AutoSize = True
        Me.chkASLog.Checked = True
        Me.chkASLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkASLog.Location = New System.Drawing.Point(719, 41)
        Me.chkASLog.Name = "chkASLog"
        Me.chkASLog.Size = New System.Drawing.Size(166, 17)
        Me.chkASLog.TabIndex = 80
        Me.chkASLog.Text = "エグザンプルサポートログ"
        Me.chkASLog.UseVisualStyleBackColor = True
        Me.chkASLog.Visible = False
        '
        'chkC16Log
        '
        Me.chkC16Log.AutoSize = True
        Me.chkC16Log.Location = New System.Drawing.Point(719, 16)
        Me.chkC16Log.Name = "chkC16Log"
        Me.chkC16Log.Size = New System.Drawing.Size(152, 17)
        Me.chkC16Log.TabIndex = 79
        Me.chkC16Log.Text = "操作ログ画面のログ"
        Me.chkC16Log.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(211, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "を含む"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(492, 17)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 19)
        Me.Label7.TabIndex = 66
        Me.Label7.Text = "操作区分"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(276, 41)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 19)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "ﾗｲｾﾝｽID"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(276, 17)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "PG_ID"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(22, 41)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "ﾒﾆｭｰ名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(22, 17)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "ｸﾗｲｱﾝﾄ名"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 10
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 8.0!)
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "9999/99/99 99:99:99"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "操作日時"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ﾛｸﾞｲﾝ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "担当者" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ｺｰﾄﾞ"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "担当者名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "メニュー名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "操作区分"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "内容"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "クライアント名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "コンピュータ名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "PG_ID"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 9).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "ﾗｲｾﾝｽID"
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 52.0!
        Me.spdBody_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(0).Label = "操作日時"
        Me.spdBody_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(0).Width = 137.0!
        Me.spdBody_Sheet1.Columns.Get(1).Label = "ﾛｸﾞｲﾝ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "担当者" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ｺｰﾄﾞ"
        Me.spdBody_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(1).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(2).Label = "担当者名"
        Me.spdBody_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(2).Width = 68.0!
        Me.spdBody_Sheet1.Columns.Get(3).Label = "メニュー名"
        Me.spdBody_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(3).Width = 140.0!
        Me.spdBody_Sheet1.Columns.Get(5).Label = "内容"
        Me.spdBody_Sheet1.Columns.Get(5).Width = 380.0!
        Me.spdBody_Sheet1.Columns.Get(6).Label = "クライアント名"
        Me.spdBody_Sheet1.Columns.Get(6).Width = 109.0!
        Me.spdBody_Sheet1.Columns.Get(7).Label = "コンピュータ名"
        Me.spdBody_Sheet1.Columns.Get(7).Width = 101.0!
        Me.spdBody_Sheet1.Columns.Get(8).Label = "PG_ID"
        Me.spdBody_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(8).Width = 48.0!
        Me.spdBody_Sheet1.Columns.Get(9).Label = "ﾗｲｾﾝｽID"
        Me.spdBody_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(9).Width = 66.0!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.Rows.Default.Height = 16.0!
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0"
        Me.spdBody.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.25!)
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(3, 16)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(890, 274)
        Me.spdBody.TabIndex = 2
        '
        'grpKekka
        '
        Me.grpKekka.Controls.Add(Me.spdBody)
        Me.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKekka.Location = New System.Drawing.Point(0, 193)
        Me.grpKekka.Name = "grpKekka"
        Me.grpKekka.Size = New System.Drawing.Size(896, 293)
        Me.grpKekka.TabIndex = 4
        Me.grpKekka.TabStop = False
        Me.grpKekka.Text = "検索結果"
        '
        'OperationLogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(900, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_C16_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchPanel.PerformLayout()
        CType(Me.txtOpeYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOpeYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken1.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        CType(Me.txtOpeKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPGID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMenuNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCliNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKekka.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblEstDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOpeYmdTo As Ctl_GcColorDate
    Friend WithEvents txtOpeYmdFr As Ctl_GcColorDate
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTntRm As System.Windows.Forms.Label
    Friend WithEvents txtLogTanCd As Ctl_GcCdBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpKekka As System.Windows.Forms.GroupBox
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSyousai As System.Windows.Forms.Button
    Friend WithEvents chkASLog As Ctl_ColorCheck
    Friend WithEvents chkC16Log As Ctl_ColorCheck
    Friend WithEvents btnLogTerm As System.Windows.Forms.Button
    Friend WithEvents txtOpeKbn As Ctl_GcColorText
    Friend WithEvents txtTanID As Ctl_GcColorText
    Friend WithEvents txtPGID As Ctl_GcColorText
    Friend WithEvents txtMenuNm As Ctl_GcColorText
    Friend WithEvents txtCliNm As Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSaveLogM As System.Windows.Forms.Label

End Class
