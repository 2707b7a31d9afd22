Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BusinessCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkInsatuOn_Seikyu = New MiteRio.Ctl_ColorCheck()
        Me.chkInsatuOn_NouhinHikae = New MiteRio.Ctl_ColorCheck()
        Me.chkInsatuOn_Nouhin = New MiteRio.Ctl_ColorCheck()
        Me.chkInsatuOn_3ren = New MiteRio.Ctl_ColorCheck()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkWRRenkei = New MiteRio.Ctl_ColorCheck()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.lblEstNo = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChangeDateToBox = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.ChangeDateFromBox = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radKeijoAll = New MiteRio.Ctl_ColorRadio()
        Me.AccountedOnRadio = New MiteRio.Ctl_ColorRadio()
        Me.radKeijoOff = New MiteRio.Ctl_ColorRadio()
        Me.pnlHakkoKbn = New System.Windows.Forms.Panel()
        Me.rdoHakkoAll = New MiteRio.Ctl_ColorRadio()
        Me.rdoHakkoYet = New MiteRio.Ctl_ColorRadio()
        Me.rdoHakkoAlready = New MiteRio.Ctl_ColorRadio()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAllChoose = New System.Windows.Forms.Button()
        Me.btnAllCancel = New System.Windows.Forms.Button()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeDateToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeDateFromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlHakkoKbn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = "CSV"
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM_NOHIN
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BusinessCombo)
        Me.Panel1.Controls.Add(Me.lblJigyo)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.chkWRRenkei)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtDenYmdTo)
        Me.Panel1.Controls.Add(Me.txtDenYmdFr)
        Me.Panel1.Controls.Add(Me.lblTokskNm)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblToksk)
        Me.Panel1.Controls.Add(Me.txtDenNoTo)
        Me.Panel1.Controls.Add(Me.txtDenNoFr)
        Me.Panel1.Controls.Add(Me.lblNoUsed03)
        Me.Panel1.Controls.Add(Me.lblEstNo)
        Me.Panel1.Controls.Add(Me.lblEstDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ChangeDateToBox)
        Me.Panel1.Controls.Add(Me.ChangeDateFromBox)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.pnlHakkoKbn)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblHakkoKbn)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 165)
        Me.Panel1.TabIndex = 0
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(113, 91)
        Me.BusinessCombo.Name = "BusinessCombo"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(119, 19)
        Me.BusinessCombo.TabIndex = 9
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.Location = New System.Drawing.Point(25, 91)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(88, 19)
        Me.lblJigyo.TabIndex = 64
        Me.lblJigyo.Text = "事業所"
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.chkInsatuOn_Seikyu)
        Me.Panel4.Controls.Add(Me.chkInsatuOn_NouhinHikae)
        Me.Panel4.Controls.Add(Me.chkInsatuOn_Nouhin)
        Me.Panel4.Controls.Add(Me.chkInsatuOn_3ren)
        Me.Panel4.Location = New System.Drawing.Point(113, 113)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(461, 19)
        Me.Panel4.TabIndex = 10
        '
        'chkInsatuOn_Seikyu
        '
        Me.chkInsatuOn_Seikyu.AutoSize = True
        Me.chkInsatuOn_Seikyu.Location = New System.Drawing.Point(217, 1)
        Me.chkInsatuOn_Seikyu.Name = "chkInsatuOn_Seikyu"
        Me.chkInsatuOn_Seikyu.Size = New System.Drawing.Size(68, 17)
        Me.chkInsatuOn_Seikyu.TabIndex = 2
        Me.chkInsatuOn_Seikyu.Text = C_XLS_SHEET_NM_SEIKYU
        Me.chkInsatuOn_Seikyu.UseVisualStyleBackColor = True
        '
        'chkInsatuOn_NouhinHikae
        '
        Me.chkInsatuOn_NouhinHikae.AutoSize = True
        Me.chkInsatuOn_NouhinHikae.Location = New System.Drawing.Point(99, 1)
        Me.chkInsatuOn_NouhinHikae.Name = "chkInsatuOn_NouhinHikae"
        Me.chkInsatuOn_NouhinHikae.Size = New System.Drawing.Size(96, 17)
        Me.chkInsatuOn_NouhinHikae.TabIndex = 1
        Me.chkInsatuOn_NouhinHikae.Text = "納品書(控)"
        Me.chkInsatuOn_NouhinHikae.UseVisualStyleBackColor = True
        '
        'chkInsatuOn_Nouhin
        '
        Me.chkInsatuOn_Nouhin.AutoSize = True
        Me.chkInsatuOn_Nouhin.Location = New System.Drawing.Point(7, 1)
        Me.chkInsatuOn_Nouhin.Name = "chkInsatuOn_Nouhin"
        Me.chkInsatuOn_Nouhin.Size = New System.Drawing.Size(68, 17)
        Me.chkInsatuOn_Nouhin.TabIndex = 0
        Me.chkInsatuOn_Nouhin.Text = C_XLS_SHEET_NM_NOHIN
        Me.chkInsatuOn_Nouhin.UseVisualStyleBackColor = True
        '
        'chkInsatuOn_3ren
        '
        Me.chkInsatuOn_3ren.AutoSize = True
        Me.chkInsatuOn_3ren.Location = New System.Drawing.Point(308, 1)
        Me.chkInsatuOn_3ren.Name = "chkInsatuOn_3ren"
        Me.chkInsatuOn_3ren.Size = New System.Drawing.Size(82, 17)
        Me.chkInsatuOn_3ren.TabIndex = 3
        Me.chkInsatuOn_3ren.Text = C_XLS_SHEET_NM_3REN
        Me.chkInsatuOn_3ren.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(25, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 19)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "出力"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkWRRenkei
        '
        Me.chkWRRenkei.AutoSize = True
        Me.chkWRRenkei.Location = New System.Drawing.Point(361, 143)
        Me.chkWRRenkei.Name = "chkWRRenkei"
        Me.chkWRRenkei.Size = New System.Drawing.Size(187, 17)
        Me.chkWRRenkei.TabIndex = 12
        Me.chkWRRenkei.Text = "WebReport連携得意先のみ"
        Me.chkWRRenkei.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(25, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 19)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "売上日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(211, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "～"
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(235, 47)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmdTo.Spin.AllowSpin = False
        Me.txtDenYmdTo.TabIndex = 3
        Me.txtDenYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(114, 47)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmdFr.Spin.AllowSpin = False
        Me.txtDenYmdFr.TabIndex = 2
        Me.txtDenYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'lblTokskNm
        '
        Me.lblTokskNm.Location = New System.Drawing.Point(648, 68)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(147, 19)
        Me.lblTokskNm.TabIndex = 56
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(517, 68)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskNm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd.TabIndex = 8
        Me.txtTokskCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(428, 68)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(88, 19)
        Me.lblToksk.TabIndex = 57
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.DropDown.AllowDrop = False
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoTo.Format = "9"
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoTo.Location = New System.Drawing.Point(235, 69)
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoTo.TabIndex = 7
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.DropDown.AllowDrop = False
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenNoFr.Format = "9"
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenNoFr.Location = New System.Drawing.Point(114, 69)
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtDenNoFr.TabIndex = 6
        '
        'lblNoUsed03
        '
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(210, 72)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed03.TabIndex = 54
        Me.lblNoUsed03.Text = "～"
        '
        'lblEstNo
        '
        Me.lblEstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstNo.ForeColor = System.Drawing.Color.Black
        Me.lblEstNo.Location = New System.Drawing.Point(25, 69)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(88, 19)
        Me.lblEstNo.TabIndex = 55
        Me.lblEstNo.Text = "伝票No"
        Me.lblEstNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(428, 46)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(88, 19)
        Me.lblEstDate.TabIndex = 40
        Me.lblEstDate.Text = "更新日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(614, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "～"
        '
        'ChangeDateToBox
        '
        Me.ChangeDateToBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ChangeDateToBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateToBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ChangeDateToBox.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateToBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateToBox.Location = New System.Drawing.Point(638, 46)
        Me.ChangeDateToBox.Name = "ChangeDateToBox"
        Me.ChangeDateToBox.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.ChangeDateToBox.orgMaxValue = "9999/12/31"
        Me.ChangeDateToBox.orgMinValue = "0001/01/01"
        Me.ChangeDateToBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateToBox.Size = New System.Drawing.Size(95, 19)
        Me.ChangeDateToBox.TabIndex = 5
        Me.ChangeDateToBox.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'ChangeDateFromBox
        '
        Me.ChangeDateFromBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ChangeDateFromBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateFromBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ChangeDateFromBox.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateFromBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateFromBox.Location = New System.Drawing.Point(517, 46)
        Me.ChangeDateFromBox.Name = "ChangeDateFromBox"
        Me.ChangeDateFromBox.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.ChangeDateFromBox.orgMaxValue = "9999/12/31"
        Me.ChangeDateFromBox.orgMinValue = "0001/01/01"
        Me.ChangeDateFromBox.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateFromBox.Size = New System.Drawing.Size(95, 19)
        Me.ChangeDateFromBox.TabIndex = 4
        Me.ChangeDateFromBox.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(39, 142)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 11
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radKeijoAll)
        Me.Panel3.Controls.Add(Me.AccountedOnRadio)
        Me.Panel3.Controls.Add(Me.radKeijoOff)
        Me.Panel3.Location = New System.Drawing.Point(517, C_DSN_MEISAI_CNT)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(235, 19)
        Me.Panel3.TabIndex = 1
        '
        'radKeijoAll
        '
        Me.radKeijoAll.Location = New System.Drawing.Point(3, 0)
        Me.radKeijoAll.Name = "radKeijoAll"
        Me.radKeijoAll.Size = New System.Drawing.Size(53, 17)
        Me.radKeijoAll.TabIndex = 0
        Me.radKeijoAll.Text = "全て"
        Me.radKeijoAll.UseVisualStyleBackColor = True
        '
        'AccountedOnRadio
        '
        Me.AccountedOnRadio.Checked = True
        Me.AccountedOnRadio.Location = New System.Drawing.Point(69, 0)
        Me.AccountedOnRadio.Name = "AccountedOnRadio"
        Me.AccountedOnRadio.Size = New System.Drawing.Size(60, 17)
        Me.AccountedOnRadio.TabIndex = 1
        Me.AccountedOnRadio.TabStop = True
        Me.AccountedOnRadio.Text = "計上"
        Me.AccountedOnRadio.UseVisualStyleBackColor = True
        '
        'radKeijoOff
        '
        Me.radKeijoOff.Location = New System.Drawing.Point(133, 0)
        Me.radKeijoOff.Name = "radKeijoOff"
        Me.radKeijoOff.Size = New System.Drawing.Size(67, 17)
        Me.radKeijoOff.TabIndex = 2
        Me.radKeijoOff.Text = "未計上"
        Me.radKeijoOff.UseVisualStyleBackColor = True
        '
        'pnlHakkoKbn
        '
        Me.pnlHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAll)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoYet)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAlready)
        Me.pnlHakkoKbn.Location = New System.Drawing.Point(114, 25)
        Me.pnlHakkoKbn.Name = "pnlHakkoKbn"
        Me.pnlHakkoKbn.Size = New System.Drawing.Size(233, 19)
        Me.pnlHakkoKbn.TabIndex = 0
        '
        'rdoHakkoAll
        '
        Me.rdoHakkoAll.Location = New System.Drawing.Point(3, 0)
        Me.rdoHakkoAll.Name = "rdoHakkoAll"
        Me.rdoHakkoAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoHakkoAll.TabIndex = 0
        Me.rdoHakkoAll.Text = "全て"
        Me.rdoHakkoAll.UseVisualStyleBackColor = True
        '
        'rdoHakkoYet
        '
        Me.rdoHakkoYet.Checked = True
        Me.rdoHakkoYet.Location = New System.Drawing.Point(62, 0)
        Me.rdoHakkoYet.Name = "rdoHakkoYet"
        Me.rdoHakkoYet.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoYet.TabIndex = 1
        Me.rdoHakkoYet.TabStop = True
        Me.rdoHakkoYet.Text = "未発行"
        Me.rdoHakkoYet.UseVisualStyleBackColor = True
        '
        'rdoHakkoAlready
        '
        Me.rdoHakkoAlready.Location = New System.Drawing.Point(135, 0)
        Me.rdoHakkoAlready.Name = "rdoHakkoAlready"
        Me.rdoHakkoAlready.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoAlready.TabIndex = 2
        Me.rdoHakkoAlready.Text = "発行済"
        Me.rdoHakkoAlready.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(428, C_DSN_MEISAI_CNT)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 19)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "計上"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHakkoKbn
        '
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.Location = New System.Drawing.Point(25, 25)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(88, 19)
        Me.lblHakkoKbn.TabIndex = 33
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(676, 136)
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
        Me.btnSearch.Location = New System.Drawing.Point(570, 136)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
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
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(23, 5)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed02.TabIndex = 36
        Me.lblNoUsed02.Text = "伝票一覧"
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(37, 20)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 35
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblNoUsed02)
        Me.Panel2.Controls.Add(Me.lblDataCnt)
        Me.Panel2.Controls.Add(Me.btnAllChoose)
        Me.Panel2.Controls.Add(Me.btnAllCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(788, 41)
        Me.Panel2.TabIndex = 1
        '
        'btnAllChoose
        '
        Me.btnAllChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllChoose.ForeColor = System.Drawing.Color.White
        Me.btnAllChoose.Location = New System.Drawing.Point(571, 9)
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Size = New System.Drawing.Size(100, 27)
        Me.btnAllChoose.TabIndex = 0
        Me.btnAllChoose.Text = "全て選択(&A)"
        Me.btnAllChoose.UseVisualStyleBackColor = False
        '
        'btnAllCancel
        '
        Me.btnAllCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCancel.ForeColor = System.Drawing.Color.White
        Me.btnAllCancel.Location = New System.Drawing.Point(677, 9)
        Me.btnAllCancel.Name = "btnAllCancel"
        Me.btnAllCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnAllCancel.TabIndex = 1
        Me.btnAllCancel.Text = "全て解除(&C)"
        Me.btnAllCancel.UseVisualStyleBackColor = False
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0, YYYY/MM/DD"
        Me.spdBody.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(0, 206)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(788, 280)
        Me.spdBody.TabIndex = 2
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 7
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 1).Value = "ZZZZZZZZZ"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "売上日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "伝票No"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "納入先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "商品"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "営業担当者名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spdBody_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(0).Label = "売上日"
        Me.spdBody_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(0).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(1).Label = "伝票No"
        Me.spdBody_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(1).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(2).Label = "得意先名１"
        Me.spdBody_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(2).Width = 189.0!
        Me.spdBody_Sheet1.Columns.Get(3).Label = "納入先名１"
        Me.spdBody_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(3).Width = 194.0!
        Me.spdBody_Sheet1.Columns.Get(4).Label = "商品"
        Me.spdBody_Sheet1.Columns.Get(4).Width = 176.0!
        Me.spdBody_Sheet1.Columns.Get(5).Label = "営業担当者名"
        Me.spdBody_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(5).Width = 145.0!
        Me.spdBody_Sheet1.Columns.Get(6).Label = "入力担当者"
        Me.spdBody_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(6).Width = 87.0!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdBody_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdBody_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'DeliveryInvoicePrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "DeliveryInvoicePrintForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeDateToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeDateFromBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.pnlHakkoKbn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
