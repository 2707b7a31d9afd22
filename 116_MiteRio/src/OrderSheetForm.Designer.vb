<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrderSheetForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblJoken = New System.Windows.Forms.Label()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.rdoHakkoAll = New MiteRio.Ctl_ColorRadio()
        Me.rdoHakkoYet = New MiteRio.Ctl_ColorRadio()
        Me.rdoHakkoAlready = New MiteRio.Ctl_ColorRadio()
        Me.pnlHakkoKbn = New System.Windows.Forms.Panel()
        Me.lblHtuNo = New System.Windows.Forms.Label()
        Me.txtHtuNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKara1 = New System.Windows.Forms.Label()
        Me.txtHtuNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirsk = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblKara2 = New System.Windows.Forms.Label()
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblChgYmd = New System.Windows.Forms.Label()
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblKara3 = New System.Windows.Forms.Label()
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSyutu = New System.Windows.Forms.Label()
        Me.chkInsatuChumon = New MiteRio.Ctl_ColorCheck()
        Me.chkInsatuIrai = New MiteRio.Ctl_ColorCheck()
        Me.pnlInsatu = New System.Windows.Forms.Panel()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblIchiran = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.btnAllChoose = New System.Windows.Forms.Button()
        Me.btnAllCancel = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtHtuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHtuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5～F11
        '
        Me.btnF5.Text = ""
        Me.btnF6.Text = ""
        Me.btnF7.Text = ""
        Me.btnF8.Text = ""
        Me.btnF9.Text = ""
        Me.btnF10.Text = "発行"
        Me.btnF11.Text = ""
        Me.pnlFoot.Size = New System.Drawing.Size(819, 42)
        Me.pnlTitle.Size = New System.Drawing.Size(819, 34)
        Me.lblFrmTitle.Text = "注文書"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(819, 490)
        'lblJoken
        Me.lblJoken.Location = New System.Drawing.Point(12, 5)
        Me.lblJoken.Name = "lblJoken"
        Me.lblJoken.Size = New System.Drawing.Size(80, 19)
        Me.lblJoken.Text = "出力条件"
        Me.lblJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblHakkoKbn
        Me.lblHakkoKbn.Location = New System.Drawing.Point(25, 25)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(93, 19)
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'rdoHakkoAll
        Me.rdoHakkoAll.Location = New System.Drawing.Point(3, 0)
        Me.rdoHakkoAll.Name = "rdoHakkoAll"
        Me.rdoHakkoAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoHakkoAll.TabIndex = 1
        Me.rdoHakkoAll.Text = "全て"
        Me.rdoHakkoAll.UseVisualStyleBackColor = True
        'rdoHakkoYet
        Me.rdoHakkoYet.Location = New System.Drawing.Point(62, 0)
        Me.rdoHakkoYet.Name = "rdoHakkoYet"
        Me.rdoHakkoYet.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoYet.TabIndex = 2
        Me.rdoHakkoYet.Text = "未発行"
        Me.rdoHakkoYet.UseVisualStyleBackColor = True
        Me.rdoHakkoYet.Checked = True
        'rdoHakkoAlready
        Me.rdoHakkoAlready.Location = New System.Drawing.Point(133, 0)
        Me.rdoHakkoAlready.Name = "rdoHakkoAlready"
        Me.rdoHakkoAlready.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoAlready.TabIndex = 3
        Me.rdoHakkoAlready.Text = "発行済"
        Me.rdoHakkoAlready.UseVisualStyleBackColor = True
        'pnlHakkoKbn
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAll)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoYet)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAlready)
        Me.pnlHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHakkoKbn.Location = New System.Drawing.Point(119, 25)
        Me.pnlHakkoKbn.Name = "pnlHakkoKbn"
        Me.pnlHakkoKbn.Size = New System.Drawing.Size(220, 19)
        Me.pnlHakkoKbn.TabIndex = 4
        'lblHtuNo
        Me.lblHtuNo.Location = New System.Drawing.Point(25, 47)
        Me.lblHtuNo.Name = "lblHtuNo"
        Me.lblHtuNo.Size = New System.Drawing.Size(93, 19)
        Me.lblHtuNo.Text = "発注No"
        Me.lblHtuNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHtuNo.ForeColor = System.Drawing.Color.Black
        Me.lblHtuNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtHtuNoFr
        Me.txtHtuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHtuNoFr.Format = "9"
        Me.txtHtuNoFr.HighlightText = True
        Me.txtHtuNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHtuNoFr.Location = New System.Drawing.Point(119, 47)
        Me.txtHtuNoFr.MaxLength = 9
        Me.txtHtuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHtuNoFr.Name = "txtHtuNoFr"
        Me.txtHtuNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtHtuNoFr.TabIndex = 5
        'lblKara1
        Me.lblKara1.Location = New System.Drawing.Point(202, 47)
        Me.lblKara1.Name = "lblKara1"
        Me.lblKara1.Size = New System.Drawing.Size(20, 19)
        Me.lblKara1.Text = "～"
        Me.lblKara1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtHtuNoTo
        Me.txtHtuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHtuNoTo.Format = "9"
        Me.txtHtuNoTo.HighlightText = True
        Me.txtHtuNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHtuNoTo.Location = New System.Drawing.Point(225, 47)
        Me.txtHtuNoTo.MaxLength = 9
        Me.txtHtuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHtuNoTo.Name = "txtHtuNoTo"
        Me.txtHtuNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtHtuNoTo.TabIndex = 6
        'lblSirsk
        Me.lblSirsk.Location = New System.Drawing.Point(25, 69)
        Me.lblSirsk.Name = "lblSirsk"
        Me.lblSirsk.Size = New System.Drawing.Size(93, 19)
        Me.lblSirsk.Text = "仕入先"
        Me.lblSirsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtSirskCd
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSirskCd.Location = New System.Drawing.Point(119, 69)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.Size = New System.Drawing.Size(127, 19)
        Me.txtSirskCd.TabIndex = 7
        'lblDenYmd
        Me.lblDenYmd.Location = New System.Drawing.Point(405, 25)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(93, 19)
        Me.lblDenYmd.Text = "発注日"
        Me.lblDenYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtDenYmdFr
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(499, 25)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmdFr.Spin.AllowSpin = False
        Me.txtDenYmdFr.TabIndex = 8
        'lblKara2
        Me.lblKara2.Location = New System.Drawing.Point(596, 25)
        Me.lblKara2.Name = "lblKara2"
        Me.lblKara2.Size = New System.Drawing.Size(20, 19)
        Me.lblKara2.Text = "～"
        Me.lblKara2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtDenYmdTo
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(621, 25)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmdTo.Spin.AllowSpin = False
        Me.txtDenYmdTo.TabIndex = 9
        'lblChgYmd
        Me.lblChgYmd.Location = New System.Drawing.Point(405, 47)
        Me.lblChgYmd.Name = "lblChgYmd"
        Me.lblChgYmd.Size = New System.Drawing.Size(93, 19)
        Me.lblChgYmd.Text = "更新日"
        Me.lblChgYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChgYmd.ForeColor = System.Drawing.Color.Black
        Me.lblChgYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtChgYmdFr
        Me.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.Location = New System.Drawing.Point(499, 47)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtChgYmdFr.Spin.AllowSpin = False
        Me.txtChgYmdFr.TabIndex = 10
        'lblKara3
        Me.lblKara3.Location = New System.Drawing.Point(596, 47)
        Me.lblKara3.Name = "lblKara3"
        Me.lblKara3.Size = New System.Drawing.Size(20, 19)
        Me.lblKara3.Text = "～"
        Me.lblKara3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'txtChgYmdTo
        Me.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.Location = New System.Drawing.Point(621, 47)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChgYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtChgYmdTo.Spin.AllowSpin = False
        Me.txtChgYmdTo.TabIndex = 11
        'lblJigyo
        Me.lblJigyo.Location = New System.Drawing.Point(405, 69)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(93, 19)
        Me.lblJigyo.Text = "事業所"
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cboJigyou
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(499, 69)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(118, 19)
        Me.cboJigyou.TabIndex = 12
        'lblSyutu
        Me.lblSyutu.Location = New System.Drawing.Point(25, 91)
        Me.lblSyutu.Name = "lblSyutu"
        Me.lblSyutu.Size = New System.Drawing.Size(93, 19)
        Me.lblSyutu.Text = "出力"
        Me.lblSyutu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyutu.ForeColor = System.Drawing.Color.Black
        Me.lblSyutu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'chkInsatuChumon
        Me.chkInsatuChumon.Location = New System.Drawing.Point(3, 1)
        Me.chkInsatuChumon.Name = "chkInsatuChumon"
        Me.chkInsatuChumon.Size = New System.Drawing.Size(80, 17)
        Me.chkInsatuChumon.TabIndex = 13
        Me.chkInsatuChumon.Text = "注文書"
        Me.chkInsatuChumon.UseVisualStyleBackColor = True
        Me.chkInsatuChumon.Checked = True
        'chkInsatuIrai
        Me.chkInsatuIrai.Location = New System.Drawing.Point(95, 1)
        Me.chkInsatuIrai.Name = "chkInsatuIrai"
        Me.chkInsatuIrai.Size = New System.Drawing.Size(110, 17)
        Me.chkInsatuIrai.TabIndex = 14
        Me.chkInsatuIrai.Text = "見積依頼書"
        Me.chkInsatuIrai.UseVisualStyleBackColor = True
        'pnlInsatu
        Me.pnlInsatu.Controls.Add(Me.chkInsatuChumon)
        Me.pnlInsatu.Controls.Add(Me.chkInsatuIrai)
        Me.pnlInsatu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInsatu.Location = New System.Drawing.Point(119, 91)
        Me.pnlInsatu.Name = "pnlInsatu"
        Me.pnlInsatu.Size = New System.Drawing.Size(274, 20)
        Me.pnlInsatu.TabIndex = 15
        'chkPreview
        Me.chkPreview.Location = New System.Drawing.Point(40, 119)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 16
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        Me.chkPreview.Checked = True
        'btnSearch
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 119)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 17
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        'btnSyosai
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 119)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 18
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        'Panel1
        Me.Panel1.Controls.Add(Me.lblJoken)
        Me.Panel1.Controls.Add(Me.lblHakkoKbn)
        Me.Panel1.Controls.Add(Me.pnlHakkoKbn)
        Me.Panel1.Controls.Add(Me.lblHtuNo)
        Me.Panel1.Controls.Add(Me.txtHtuNoFr)
        Me.Panel1.Controls.Add(Me.lblKara1)
        Me.Panel1.Controls.Add(Me.txtHtuNoTo)
        Me.Panel1.Controls.Add(Me.lblSirsk)
        Me.Panel1.Controls.Add(Me.txtSirskCd)
        Me.Panel1.Controls.Add(Me.lblDenYmd)
        Me.Panel1.Controls.Add(Me.txtDenYmdFr)
        Me.Panel1.Controls.Add(Me.lblKara2)
        Me.Panel1.Controls.Add(Me.txtDenYmdTo)
        Me.Panel1.Controls.Add(Me.lblChgYmd)
        Me.Panel1.Controls.Add(Me.txtChgYmdFr)
        Me.Panel1.Controls.Add(Me.lblKara3)
        Me.Panel1.Controls.Add(Me.txtChgYmdTo)
        Me.Panel1.Controls.Add(Me.lblJigyo)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.lblSyutu)
        Me.Panel1.Controls.Add(Me.pnlInsatu)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(815, 151)
        Me.Panel1.TabIndex = 19
        'lblIchiran
        Me.lblIchiran.Location = New System.Drawing.Point(23, 3)
        Me.lblIchiran.Name = "lblIchiran"
        Me.lblIchiran.Size = New System.Drawing.Size(80, 19)
        Me.lblIchiran.Text = "伝票一覧"
        Me.lblIchiran.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblDataCnt
        Me.lblDataCnt.Location = New System.Drawing.Point(37, 20)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.Text = ""
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'btnAllChoose
        Me.btnAllChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllChoose.ForeColor = System.Drawing.Color.White
        Me.btnAllChoose.Location = New System.Drawing.Point(571, 9)
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Size = New System.Drawing.Size(100, 27)
        Me.btnAllChoose.TabIndex = 20
        Me.btnAllChoose.Text = "全て選択(&A)"
        Me.btnAllChoose.UseVisualStyleBackColor = False
        'btnAllCancel
        Me.btnAllCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCancel.ForeColor = System.Drawing.Color.White
        Me.btnAllCancel.Location = New System.Drawing.Point(677, 9)
        Me.btnAllCancel.Name = "btnAllCancel"
        Me.btnAllCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnAllCancel.TabIndex = 21
        Me.btnAllCancel.Text = "全て解除(&C)"
        Me.btnAllCancel.UseVisualStyleBackColor = False
        'Panel2
        Me.Panel2.Controls.Add(Me.lblIchiran)
        Me.Panel2.Controls.Add(Me.lblDataCnt)
        Me.Panel2.Controls.Add(Me.btnAllChoose)
        Me.Panel2.Controls.Add(Me.btnAllCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 151)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(815, 41)
        Me.Panel2.TabIndex = 22
        'spdBody
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.Location = New System.Drawing.Point(0, 192)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(815, 294)
        Me.spdBody.TabIndex = 23
        'spdBody_Sheet1
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        Me.spdBody_Sheet1.ColumnCount = 9
        Me.spdBody_Sheet1.RowCount = 0
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.Columns.Get(0).Label = "発注日"
        Me.spdBody_Sheet1.Columns.Get(0).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(0).Locked = True
        Me.spdBody_Sheet1.Columns.Get(1).Label = "発注No"
        Me.spdBody_Sheet1.Columns.Get(1).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(1).Locked = True
        Me.spdBody_Sheet1.Columns.Get(2).Label = "受注No"
        Me.spdBody_Sheet1.Columns.Get(2).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(2).Locked = True
        Me.spdBody_Sheet1.Columns.Get(3).Label = "仕入先CD"
        Me.spdBody_Sheet1.Columns.Get(3).Width = 80.0!
        Me.spdBody_Sheet1.Columns.Get(3).Locked = True
        Me.spdBody_Sheet1.Columns.Get(4).Label = "仕入先名"
        Me.spdBody_Sheet1.Columns.Get(4).Width = 220.0!
        Me.spdBody_Sheet1.Columns.Get(4).Locked = True
        Me.spdBody_Sheet1.Columns.Get(5).Label = "直送先名"
        Me.spdBody_Sheet1.Columns.Get(5).Width = 160.0!
        Me.spdBody_Sheet1.Columns.Get(5).Locked = True
        Me.spdBody_Sheet1.Columns.Get(6).Label = "納期"
        Me.spdBody_Sheet1.Columns.Get(6).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(6).Locked = True
        Me.spdBody_Sheet1.Columns.Get(7).Label = "担当者"
        Me.spdBody_Sheet1.Columns.Get(7).Width = 90.0!
        Me.spdBody_Sheet1.Columns.Get(7).Locked = True
        Me.spdBody_Sheet1.Columns.Get(8).Label = "入力者"
        Me.spdBody_Sheet1.Columns.Get(8).Width = 90.0!
        Me.spdBody_Sheet1.Columns.Get(8).Locked = True
        '
        'OrderSheetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(819, 566)
        Me.Name = "FRM_DL21_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtHtuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHtuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblJoken As System.Windows.Forms.Label
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents lblHtuNo As System.Windows.Forms.Label
    Friend WithEvents txtHtuNoFr As Ctl_GcColorText
    Friend WithEvents lblKara1 As System.Windows.Forms.Label
    Friend WithEvents txtHtuNoTo As Ctl_GcColorText
    Friend WithEvents lblSirsk As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As Ctl_GcColorText
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents lblKara2 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents lblChgYmd As System.Windows.Forms.Label
    Friend WithEvents txtChgYmdFr As Ctl_GcColorDate
    Friend WithEvents lblKara3 As System.Windows.Forms.Label
    Friend WithEvents txtChgYmdTo As Ctl_GcColorDate
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblSyutu As System.Windows.Forms.Label
    Friend WithEvents chkInsatuChumon As Ctl_ColorCheck
    Friend WithEvents chkInsatuIrai As Ctl_ColorCheck
    Friend WithEvents pnlInsatu As System.Windows.Forms.Panel
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblIchiran As System.Windows.Forms.Label
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
