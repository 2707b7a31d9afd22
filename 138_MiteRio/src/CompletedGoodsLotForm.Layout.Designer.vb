Partial Class CompletedGoodsLotForm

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblMemoTitle = New System.Windows.Forms.Label()
        Me.lblSoukoTitle = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblHinNm2Title = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblMemoHukumu = New System.Windows.Forms.Label()
        Me.btnHozonSakujo = New System.Windows.Forms.Button()
        Me.btnHozonUwagaki = New System.Windows.Forms.Button()
        Me.btnHozonNamae = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboDenkuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKouseiSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboHinSyuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.radMarkNasi = New MiteRio.Ctl_ColorRadio()
        Me.radMarkAri = New MiteRio.Ctl_ColorRadio()
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKouseiSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.pnlTab3 = New System.Windows.Forms.Panel()
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLineCount = New System.Windows.Forms.Label()
        Me.chkGokeiOn3 = New MiteRio.Ctl_ColorCheck()
        Me.chkGokeiOn2 = New MiteRio.Ctl_ColorCheck()
        Me.chkGokeiOn1 = New MiteRio.Ctl_ColorCheck()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel()
        Me.lblKoumokuGoukei = New System.Windows.Forms.Label()
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnShowDesignXls = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkSouGokeiOn = New MiteRio.Ctl_ColorCheck()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.btnDelColumn = New System.Windows.Forms.Button()
        Me.lblSyukeiType = New System.Windows.Forms.Label()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKanseiHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKanseiHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKanseiKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.lblKanseiHinNm2Title = New System.Windows.Forms.Label()
        Me.txtUkeKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUkeKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtUkeTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKanseiSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtKanseiSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtUkeTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtKanseiSouko = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.chkMeisaiMemoOn = New MiteRio.Ctl_ColorCheck()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.pnlMeisaiOff = New System.Windows.Forms.Panel()
        Me.lblMeisaiOff = New System.Windows.Forms.Label()
        Me.lblGokeiType = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtLotRenbanTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtLotRenbanFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtLotNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtSellByYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtSellbyYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtSellbyYmdTo_FM = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtSellbyYmdFr_FM = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtLotRenbanTo_FM = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtLotRenbanFr_FM = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLotNo_FM = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtDataStartLine = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtPageRowCount = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlKoumokuGoukei.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnlMeisaiOff.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        Me.pnlMark.SuspendLayout()
        Me.pnlTab3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 19)
        Me.Label2.Text = "条件名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKey1
        '
        Me.cboKey1.Location = New System.Drawing.Point(140, 34)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Size = New System.Drawing.Size(160, 21)
        Me.cboKey1.TabIndex = 1
        '
        'cboKey3
        '
        Me.cboKey3.Location = New System.Drawing.Point(140, 86)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Size = New System.Drawing.Size(160, 21)
        Me.cboKey3.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Controls.Add(Me.btnHozonUwagaki)
        Me.Panel1.Controls.Add(Me.btnHozonNamae)
        Me.Panel1.Controls.Add(Me.btnHozonSakujo)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(760, 42)
        Me.Panel1.TabIndex = 1
        '
        'cboKey2
        '
        Me.cboKey2.Location = New System.Drawing.Point(140, 60)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Size = New System.Drawing.Size(160, 21)
        Me.cboKey2.TabIndex = 3
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.Location = New System.Drawing.Point(5, 45)
        Me.tab1.Name = "tab1"
        Me.tab1.Size = New System.Drawing.Size(750, 510)
        Me.tab1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlTab1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "生産伝票"
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnlMeisaiOff)
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "構成品"
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "品目"
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 102)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(124, 19)
        Me.Label14.Text = "担当者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 19)
        Me.Label16.Text = "伝区"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 390)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 19)
        Me.Label15.Text = "入力者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(124, 19)
        Me.Label7.Text = "部課"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 19)
        Me.Label6.Text = "事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(660, 562)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.TabIndex = 4
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(560, 562)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 28)
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.TabIndex = 3
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.Location = New System.Drawing.Point(10, 366)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(124, 19)
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoukoTitle
        '
        Me.lblSoukoTitle.Location = New System.Drawing.Point(10, 54)
        Me.lblSoukoTitle.Name = "lblSoukoTitle"
        Me.lblSoukoTitle.Size = New System.Drawing.Size(124, 19)
        Me.lblSoukoTitle.Text = "部品倉庫"
        Me.lblSoukoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 246)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(124, 19)
        Me.Label29.Text = "構成数量"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 222)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(124, 19)
        Me.Label28.Text = "商品種別"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(346, 102)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(50, 19)
        Me.Label25.Text = "を含む"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 78)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(124, 19)
        Me.Label24.Text = "部品コード"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(346, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 19)
        Me.Label23.Text = "～"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 30)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(124, 19)
        Me.Label21.Text = "伝票No"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.Location = New System.Drawing.Point(140, 30)
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.Size = New System.Drawing.Size(200, 21)
        Me.txtDenNoFr.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 318)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(124, 19)
        Me.Label36.Text = "金額"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(10, 294)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(124, 19)
        Me.Label34.Text = "単価"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(346, 342)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(50, 19)
        Me.Label37.Text = "を含む"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinNm2Title
        '
        Me.lblHinNm2Title.Location = New System.Drawing.Point(10, 126)
        Me.lblHinNm2Title.Name = "lblHinNm2Title"
        Me.lblHinNm2Title.Size = New System.Drawing.Size(124, 19)
        Me.lblHinNm2Title.Text = "規格"
        Me.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 166)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(124, 19)
        Me.Label42.Text = "品目分類２"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(10, 140)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(124, 19)
        Me.Label41.Text = "品目分類１"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.Location = New System.Drawing.Point(372, 30)
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.Size = New System.Drawing.Size(200, 21)
        Me.txtDenNoTo.TabIndex = 2
        '
        'cboJigyou
        '
        Me.cboJigyou.Location = New System.Drawing.Point(140, 54)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(160, 21)
        Me.cboJigyou.TabIndex = 3
        '
        'lblTanRm
        '
        Me.lblTanRm.Location = New System.Drawing.Point(226, 102)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(200, 19)
        Me.lblTanRm.Text = ""
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.Location = New System.Drawing.Point(140, 102)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.Size = New System.Drawing.Size(80, 21)
        Me.txtTanCd.TabIndex = 5
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        '
        'lblBukaRm
        '
        Me.lblBukaRm.Location = New System.Drawing.Point(226, 78)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(200, 19)
        Me.lblBukaRm.Text = ""
        Me.lblBukaRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukaCd
        '
        Me.txtBukaCd.Location = New System.Drawing.Point(140, 78)
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.Size = New System.Drawing.Size(80, 21)
        Me.txtBukaCd.TabIndex = 4
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(140, 366)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(200, 21)
        Me.txtMemo.TabIndex = 21
        '
        'lblInpmanRm
        '
        Me.lblInpmanRm.Location = New System.Drawing.Point(226, 390)
        Me.lblInpmanRm.Name = "lblInpmanRm"
        Me.lblInpmanRm.Size = New System.Drawing.Size(200, 19)
        Me.lblInpmanRm.Text = ""
        Me.lblInpmanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInpman
        '
        Me.txtInpman.Location = New System.Drawing.Point(140, 390)
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.Size = New System.Drawing.Size(80, 21)
        Me.txtInpman.TabIndex = 22
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.orgLabelRm = Me.lblInpmanRm
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.Location = New System.Drawing.Point(346, 366)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Size = New System.Drawing.Size(50, 19)
        Me.lblMemoHukumu.Text = "を含む"
        Me.lblMemoHukumu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHozonSakujo
        '
        Me.btnHozonSakujo.Location = New System.Drawing.Point(580, 8)
        Me.btnHozonSakujo.Name = "btnHozonSakujo"
        Me.btnHozonSakujo.Size = New System.Drawing.Size(70, 25)
        Me.btnHozonSakujo.Text = "削除"
        Me.btnHozonSakujo.TabIndex = 4
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(350, 8)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(90, 25)
        Me.btnHozonUwagaki.Text = "上書き保存"
        Me.btnHozonUwagaki.TabIndex = 2
        '
        'btnHozonNamae
        '
        Me.btnHozonNamae.Location = New System.Drawing.Point(445, 8)
        Me.btnHozonNamae.Name = "btnHozonNamae"
        Me.btnHozonNamae.Size = New System.Drawing.Size(130, 25)
        Me.btnHozonNamae.Text = "名前を付けて保存"
        Me.btnHozonNamae.TabIndex = 3
        '
        'cboPrinter
        '
        Me.cboPrinter.Location = New System.Drawing.Point(140, 154)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(300, 21)
        Me.cboPrinter.TabIndex = 6
        '
        'cboDenkuRm
        '
        Me.cboDenkuRm.Location = New System.Drawing.Point(140, 30)
        Me.cboDenkuRm.Name = "cboDenkuRm"
        Me.cboDenkuRm.Size = New System.Drawing.Size(160, 21)
        Me.cboDenkuRm.TabIndex = 1
        '
        'lblHinRm
        '
        Me.lblHinRm.Location = New System.Drawing.Point(226, 78)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(200, 19)
        Me.lblHinRm.Text = ""
        Me.lblHinRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinCd
        '
        Me.txtHinCd.Location = New System.Drawing.Point(140, 78)
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.Size = New System.Drawing.Size(80, 21)
        Me.txtHinCd.TabIndex = 3
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.Location = New System.Drawing.Point(226, 54)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(200, 19)
        Me.lblSoukoNm.Text = ""
        Me.lblSoukoNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.Location = New System.Drawing.Point(140, 54)
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.Size = New System.Drawing.Size(80, 21)
        Me.txtSoukoCd.TabIndex = 2
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(346, 126)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(50, 19)
        Me.Label57.Text = "を含む"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKikaku
        '
        Me.txtKikaku.Location = New System.Drawing.Point(140, 126)
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(200, 21)
        Me.txtKikaku.TabIndex = 5
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(10, 102)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(124, 19)
        Me.Label56.Text = "部品名"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinmei
        '
        Me.txtHinmei.Location = New System.Drawing.Point(140, 102)
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(200, 21)
        Me.txtHinmei.TabIndex = 4
        '
        'txtKinFr
        '
        Me.txtKinFr.Location = New System.Drawing.Point(140, 318)
        Me.txtKinFr.Name = "txtKinFr"
        Me.txtKinFr.Size = New System.Drawing.Size(110, 21)
        Me.txtKinFr.TabIndex = 18
        Me.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtTankaFr
        '
        Me.txtTankaFr.Location = New System.Drawing.Point(140, 294)
        Me.txtTankaFr.Name = "txtTankaFr"
        Me.txtTankaFr.Size = New System.Drawing.Size(110, 21)
        Me.txtTankaFr.TabIndex = 16
        Me.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtKouseiSurFr
        '
        Me.txtKouseiSurFr.Location = New System.Drawing.Point(140, 246)
        Me.txtKouseiSurFr.Name = "txtKouseiSurFr"
        Me.txtKouseiSurFr.Size = New System.Drawing.Size(110, 21)
        Me.txtKouseiSurFr.TabIndex = 12
        Me.txtKouseiSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'cboHinSyuRm
        '
        Me.cboHinSyuRm.Location = New System.Drawing.Point(140, 222)
        Me.cboHinSyuRm.Name = "cboHinSyuRm"
        Me.cboHinSyuRm.Size = New System.Drawing.Size(160, 21)
        Me.cboHinSyuRm.TabIndex = 11
        '
        'radMarkNasi
        '
        Me.radMarkNasi.Location = New System.Drawing.Point(150, 0)
        Me.radMarkNasi.Name = "radMarkNasi"
        Me.radMarkNasi.Size = New System.Drawing.Size(70, 21)
        Me.radMarkNasi.Text = "無し"
        Me.radMarkNasi.TabIndex = 3
        '
        'radMarkAri
        '
        Me.radMarkAri.Location = New System.Drawing.Point(75, 0)
        Me.radMarkAri.Name = "radMarkAri"
        Me.radMarkAri.Size = New System.Drawing.Size(70, 21)
        Me.radMarkAri.Text = "有り"
        Me.radMarkAri.TabIndex = 2
        '
        'radMarkAll
        '
        Me.radMarkAll.Location = New System.Drawing.Point(0, 0)
        Me.radMarkAll.Name = "radMarkAll"
        Me.radMarkAll.Size = New System.Drawing.Size(70, 21)
        Me.radMarkAll.Text = "全て"
        Me.radMarkAll.TabIndex = 1
        Me.radMarkAll.Checked = True
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(10, 342)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(124, 19)
        Me.Label55.Text = "備考"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBikou
        '
        Me.txtBikou.Location = New System.Drawing.Point(140, 342)
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(200, 21)
        Me.txtBikou.TabIndex = 20
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(226, 140)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(200, 19)
        Me.lblHinBnrNm1.Text = ""
        Me.lblHinBnrNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(140, 140)
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd1.TabIndex = 6
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(10, 114)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(124, 19)
        Me.lblHinKbnNm5.Text = "品目区分５"
        Me.lblHinKbnNm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.Location = New System.Drawing.Point(140, 114)
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(200, 21)
        Me.txtHinKbn5.TabIndex = 5
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(10, 88)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(124, 19)
        Me.lblHinKbnNm4.Text = "品目区分４"
        Me.lblHinKbnNm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.Location = New System.Drawing.Point(140, 88)
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(200, 21)
        Me.txtHinKbn4.TabIndex = 4
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(10, 62)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(124, 19)
        Me.lblHinKbnNm3.Text = "品目区分３"
        Me.lblHinKbnNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.Location = New System.Drawing.Point(140, 62)
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(200, 21)
        Me.txtHinKbn3.TabIndex = 3
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(10, 36)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(124, 19)
        Me.lblHinKbnNm2.Text = "品目区分２"
        Me.lblHinKbnNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.Location = New System.Drawing.Point(140, 36)
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(200, 21)
        Me.txtHinKbn2.TabIndex = 2
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(10, 10)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(124, 19)
        Me.lblHinKbnNm1.Text = "品目区分１"
        Me.lblHinKbnNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.Location = New System.Drawing.Point(140, 10)
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(200, 21)
        Me.txtHinKbn1.TabIndex = 1
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(10, 366)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(124, 19)
        Me.Label71.Text = "マーク"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radMarkAll)
        Me.pnlMark.Controls.Add(Me.radMarkAri)
        Me.pnlMark.Controls.Add(Me.radMarkNasi)
        Me.pnlMark.Location = New System.Drawing.Point(140, 366)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(100, 21)
        Me.pnlMark.TabIndex = 21
        Me.pnlMark.Size = New System.Drawing.Size(230, 21)
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(256, 246)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(20, 19)
        Me.Label75.Text = "～"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTankaTo
        '
        Me.txtTankaTo.Location = New System.Drawing.Point(282, 294)
        Me.txtTankaTo.Name = "txtTankaTo"
        Me.txtTankaTo.Size = New System.Drawing.Size(110, 21)
        Me.txtTankaTo.TabIndex = 17
        Me.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtKouseiSurTo
        '
        Me.txtKouseiSurTo.Location = New System.Drawing.Point(282, 246)
        Me.txtKouseiSurTo.Name = "txtKouseiSurTo"
        Me.txtKouseiSurTo.Size = New System.Drawing.Size(110, 21)
        Me.txtKouseiSurTo.TabIndex = 13
        Me.txtKouseiSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(256, 318)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(20, 19)
        Me.Label79.Text = "～"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(256, 294)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(20, 19)
        Me.Label78.Text = "～"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(10, 192)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(124, 19)
        Me.Label82.Text = "品目分類３"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKinTo
        '
        Me.txtKinTo.Location = New System.Drawing.Point(282, 318)
        Me.txtKinTo.Name = "txtKinTo"
        Me.txtKinTo.Size = New System.Drawing.Size(110, 21)
        Me.txtKinTo.TabIndex = 19
        Me.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(10, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(300, 19)
        Me.Label33.Text = "生産（完成品）の条件"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTab1
        '
        Me.pnlTab1.Controls.Add(Me.Label33)
        Me.pnlTab1.Controls.Add(Me.Label21)
        Me.pnlTab1.Controls.Add(Me.txtDenNoFr)
        Me.pnlTab1.Controls.Add(Me.Label23)
        Me.pnlTab1.Controls.Add(Me.txtDenNoTo)
        Me.pnlTab1.Controls.Add(Me.Label6)
        Me.pnlTab1.Controls.Add(Me.cboJigyou)
        Me.pnlTab1.Controls.Add(Me.Label7)
        Me.pnlTab1.Controls.Add(Me.txtBukaCd)
        Me.pnlTab1.Controls.Add(Me.lblBukaRm)
        Me.pnlTab1.Controls.Add(Me.Label14)
        Me.pnlTab1.Controls.Add(Me.txtTanCd)
        Me.pnlTab1.Controls.Add(Me.lblTanRm)
        Me.pnlTab1.Controls.Add(Me.Label65)
        Me.pnlTab1.Controls.Add(Me.txtKanseiSouko)
        Me.pnlTab1.Controls.Add(Me.Label3)
        Me.pnlTab1.Controls.Add(Me.txtKanseiHinCd)
        Me.pnlTab1.Controls.Add(Me.Label11)
        Me.pnlTab1.Controls.Add(Me.txtKanseiHinmei)
        Me.pnlTab1.Controls.Add(Me.Label31)
        Me.pnlTab1.Controls.Add(Me.lblKanseiHinNm2Title)
        Me.pnlTab1.Controls.Add(Me.txtKanseiKikaku)
        Me.pnlTab1.Controls.Add(Me.Label60)
        Me.pnlTab1.Controls.Add(Me.Label40)
        Me.pnlTab1.Controls.Add(Me.txtLotNo)
        Me.pnlTab1.Controls.Add(Me.Label43)
        Me.pnlTab1.Controls.Add(Me.txtLotRenbanFr)
        Me.pnlTab1.Controls.Add(Me.Label44)
        Me.pnlTab1.Controls.Add(Me.txtLotRenbanTo)
        Me.pnlTab1.Controls.Add(Me.Label35)
        Me.pnlTab1.Controls.Add(Me.txtSellbyYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label32)
        Me.pnlTab1.Controls.Add(Me.txtSellByYmdTo)
        Me.pnlTab1.Controls.Add(Me.Label18)
        Me.pnlTab1.Controls.Add(Me.txtKanseiSurFr)
        Me.pnlTab1.Controls.Add(Me.Label20)
        Me.pnlTab1.Controls.Add(Me.txtKanseiSurTo)
        Me.pnlTab1.Controls.Add(Me.Label17)
        Me.pnlTab1.Controls.Add(Me.txtUkeTankaFr)
        Me.pnlTab1.Controls.Add(Me.Label64)
        Me.pnlTab1.Controls.Add(Me.txtUkeTankaTo)
        Me.pnlTab1.Controls.Add(Me.Label4)
        Me.pnlTab1.Controls.Add(Me.txtUkeKinFr)
        Me.pnlTab1.Controls.Add(Me.Label66)
        Me.pnlTab1.Controls.Add(Me.txtUkeKinTo)
        Me.pnlTab1.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab1.Controls.Add(Me.txtMemo)
        Me.pnlTab1.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab1.Controls.Add(Me.Label15)
        Me.pnlTab1.Controls.Add(Me.txtInpman)
        Me.pnlTab1.Controls.Add(Me.lblInpmanRm)
        Me.pnlTab1.Controls.Add(Me.Label10)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdFr)
        Me.pnlTab1.Controls.Add(Me.Label13)
        Me.pnlTab1.Controls.Add(Me.txtChgYmdTo)
        Me.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab1.Name = "pnlTab1"
        Me.pnlTab1.TabIndex = 0
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.Label67)
        Me.pnlTab2.Controls.Add(Me.Label16)
        Me.pnlTab2.Controls.Add(Me.cboDenkuRm)
        Me.pnlTab2.Controls.Add(Me.lblSoukoTitle)
        Me.pnlTab2.Controls.Add(Me.txtSoukoCd)
        Me.pnlTab2.Controls.Add(Me.lblSoukoNm)
        Me.pnlTab2.Controls.Add(Me.Label24)
        Me.pnlTab2.Controls.Add(Me.txtHinCd)
        Me.pnlTab2.Controls.Add(Me.lblHinRm)
        Me.pnlTab2.Controls.Add(Me.Label56)
        Me.pnlTab2.Controls.Add(Me.txtHinmei)
        Me.pnlTab2.Controls.Add(Me.Label25)
        Me.pnlTab2.Controls.Add(Me.lblHinNm2Title)
        Me.pnlTab2.Controls.Add(Me.txtKikaku)
        Me.pnlTab2.Controls.Add(Me.Label57)
        Me.pnlTab2.Controls.Add(Me.Label5)
        Me.pnlTab2.Controls.Add(Me.txtLotNo_FM)
        Me.pnlTab2.Controls.Add(Me.Label8)
        Me.pnlTab2.Controls.Add(Me.txtLotRenbanFr_FM)
        Me.pnlTab2.Controls.Add(Me.Label26)
        Me.pnlTab2.Controls.Add(Me.txtLotRenbanTo_FM)
        Me.pnlTab2.Controls.Add(Me.Label45)
        Me.pnlTab2.Controls.Add(Me.txtSellbyYmdFr_FM)
        Me.pnlTab2.Controls.Add(Me.Label47)
        Me.pnlTab2.Controls.Add(Me.txtSellbyYmdTo_FM)
        Me.pnlTab2.Controls.Add(Me.Label28)
        Me.pnlTab2.Controls.Add(Me.cboHinSyuRm)
        Me.pnlTab2.Controls.Add(Me.Label29)
        Me.pnlTab2.Controls.Add(Me.txtKouseiSurFr)
        Me.pnlTab2.Controls.Add(Me.Label75)
        Me.pnlTab2.Controls.Add(Me.txtKouseiSurTo)
        Me.pnlTab2.Controls.Add(Me.Label9)
        Me.pnlTab2.Controls.Add(Me.txtSurFr)
        Me.pnlTab2.Controls.Add(Me.Label19)
        Me.pnlTab2.Controls.Add(Me.txtSurTo)
        Me.pnlTab2.Controls.Add(Me.Label34)
        Me.pnlTab2.Controls.Add(Me.txtTankaFr)
        Me.pnlTab2.Controls.Add(Me.Label78)
        Me.pnlTab2.Controls.Add(Me.txtTankaTo)
        Me.pnlTab2.Controls.Add(Me.Label36)
        Me.pnlTab2.Controls.Add(Me.txtKinFr)
        Me.pnlTab2.Controls.Add(Me.Label79)
        Me.pnlTab2.Controls.Add(Me.txtKinTo)
        Me.pnlTab2.Controls.Add(Me.Label55)
        Me.pnlTab2.Controls.Add(Me.txtBikou)
        Me.pnlTab2.Controls.Add(Me.Label37)
        Me.pnlTab2.Controls.Add(Me.Label71)
        Me.pnlTab2.Controls.Add(Me.pnlMark)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.TabIndex = 0
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab3.Controls.Add(Me.Label41)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab3.Controls.Add(Me.Label42)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab3.Controls.Add(Me.Label82)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab3.Controls.Add(Me.Label22)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab3.Controls.Add(Me.Label27)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab3.Controls.Add(Me.Label30)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.TabIndex = 0
        '
        'chkKaiPage
        '
        Me.chkKaiPage.Location = New System.Drawing.Point(140, 34)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(200, 21)
        Me.chkKaiPage.Text = "並べ替え1で改ページ"
        Me.chkKaiPage.TabIndex = 1
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(226, 192)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(200, 19)
        Me.lblHinBnrNm3.Text = ""
        Me.lblHinBnrNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(140, 192)
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd3.TabIndex = 8
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(226, 166)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(200, 19)
        Me.lblHinBnrNm2.Text = ""
        Me.lblHinBnrNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(140, 166)
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd2.TabIndex = 7
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 414)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 19)
        Me.Label10.Text = "更新日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GcShortcut1
        '
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'txtChgYmdTo
        '
        Me.txtChgYmdTo.Location = New System.Drawing.Point(272, 414)
        Me.txtChgYmdTo.Name = "txtChgYmdTo"
        Me.txtChgYmdTo.Size = New System.Drawing.Size(100, 21)
        Me.txtChgYmdTo.TabIndex = 24
        Me.txtChgYmdTo.orgMaxValue = "9999/12/31"
        Me.txtChgYmdTo.orgMinValue = "0001/01/01"
        Me.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        '
        'txtChgYmdFr
        '
        Me.txtChgYmdFr.Location = New System.Drawing.Point(140, 414)
        Me.txtChgYmdFr.Name = "txtChgYmdFr"
        Me.txtChgYmdFr.Size = New System.Drawing.Size(100, 21)
        Me.txtChgYmdFr.TabIndex = 23
        Me.txtChgYmdFr.orgMaxValue = "9999/12/31"
        Me.txtChgYmdFr.orgMinValue = "0001/01/01"
        Me.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtChgYmdFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 19)
        Me.Label12.Text = "並べ替え順3"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(246, 414)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 19)
        Me.Label13.Text = "～"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "集計方法"
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "出力項目"
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Panel4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "出力設定"
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(10, 112)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(124, 19)
        Me.Label50.Text = "集計タイプ"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(10, 138)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(124, 19)
        Me.Label46.Text = "行数"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 164)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(124, 19)
        Me.Label51.Text = "明細メモ"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(10, 190)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(124, 19)
        Me.Label58.Text = "総合計"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 19)
        Me.Label1.Text = "並べ替え順1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLineCount
        '
        Me.lblLineCount.Location = New System.Drawing.Point(140, 138)
        Me.lblLineCount.Name = "lblLineCount"
        Me.lblLineCount.Size = New System.Drawing.Size(160, 19)
        Me.lblLineCount.Text = "２行形式"
        Me.lblLineCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkGokeiOn3
        '
        Me.chkGokeiOn3.Location = New System.Drawing.Point(306, 86)
        Me.chkGokeiOn3.Name = "chkGokeiOn3"
        Me.chkGokeiOn3.Size = New System.Drawing.Size(140, 21)
        Me.chkGokeiOn3.Text = "合計行を出力"
        Me.chkGokeiOn3.TabIndex = 6
        '
        'chkGokeiOn2
        '
        Me.chkGokeiOn2.Location = New System.Drawing.Point(306, 60)
        Me.chkGokeiOn2.Name = "chkGokeiOn2"
        Me.chkGokeiOn2.Size = New System.Drawing.Size(140, 21)
        Me.chkGokeiOn2.Text = "合計行を出力"
        Me.chkGokeiOn2.TabIndex = 4
        '
        'chkGokeiOn1
        '
        Me.chkGokeiOn1.Location = New System.Drawing.Point(306, 34)
        Me.chkGokeiOn1.Name = "chkGokeiOn1"
        Me.chkGokeiOn1.Size = New System.Drawing.Size(140, 21)
        Me.chkGokeiOn1.Text = "合計行を出力"
        Me.chkGokeiOn1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlKoumokuGoukei)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.spdOutputItem)
        Me.Panel2.Controls.Add(Me.btnSelectOutput)
        Me.Panel2.Controls.Add(Me.btnAddColumn)
        Me.Panel2.Controls.Add(Me.btnDelColumn)
        Me.Panel2.Controls.Add(Me.btnMoveLeft)
        Me.Panel2.Controls.Add(Me.btnMoveRight)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Panel2.TabIndex = 0
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(400, 19)
        Me.Label49.Text = "出力項目（ダブルクリックで変更、右クリックで列の移動）"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKoumokuGoukei
        '
        Me.pnlKoumokuGoukei.Controls.Add(Me.lblKoumokuGoukei)
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(10, 170)
        Me.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei"
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(300, 60)
        Me.pnlKoumokuGoukei.TabIndex = 7
        Me.pnlKoumokuGoukei.Visible = False
        '
        'lblKoumokuGoukei
        '
        Me.lblKoumokuGoukei.Location = New System.Drawing.Point(10, 10)
        Me.lblKoumokuGoukei.Name = "lblKoumokuGoukei"
        Me.lblKoumokuGoukei.Size = New System.Drawing.Size(280, 19)
        Me.lblKoumokuGoukei.Text = "合計表では出力項目は設定できません"
        Me.lblKoumokuGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'spdOutputItem
        '
        Me.spdOutputItem.Location = New System.Drawing.Point(10, 35)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.Size = New System.Drawing.Size(700, 90)
        Me.spdOutputItem.TabIndex = 1
        Me.spdOutputItem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "１行形式"
        Me.spdOutputItem_Sheet1.ColumnCount = 1
        Me.spdOutputItem_Sheet1.RowCount = 1
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "２行形式"
        Me.spdOutputItem_Sheet2.ColumnCount = 1
        Me.spdOutputItem_Sheet2.RowCount = 2
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.Location = New System.Drawing.Point(358, 135)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(110, 25)
        Me.btnMoveLeft.Text = "← 左へ"
        Me.btnMoveLeft.TabIndex = 5
        '
        'btnAddColumn
        '
        Me.btnAddColumn.Location = New System.Drawing.Point(126, 135)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(110, 25)
        Me.btnAddColumn.Text = "列追加"
        Me.btnAddColumn.TabIndex = 3
        '
        'btnMoveRight
        '
        Me.btnMoveRight.Location = New System.Drawing.Point(474, 135)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(110, 25)
        Me.btnMoveRight.Text = "右へ →"
        Me.btnMoveRight.TabIndex = 6
        '
        'btnSelectOutput
        '
        Me.btnSelectOutput.Location = New System.Drawing.Point(10, 135)
        Me.btnSelectOutput.Name = "btnSelectOutput"
        Me.btnSelectOutput.Size = New System.Drawing.Size(110, 25)
        Me.btnSelectOutput.Text = "出力項目選択"
        Me.btnSelectOutput.TabIndex = 2
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(140, 64)
        Me.txtDesignSheetNm.Name = "txtDesignSheetNm"
        Me.txtDesignSheetNm.Size = New System.Drawing.Size(200, 21)
        Me.txtDesignSheetNm.TabIndex = 2
        '
        'btnShowDesignXls
        '
        Me.btnShowDesignXls.Location = New System.Drawing.Point(346, 64)
        Me.btnShowDesignXls.Name = "btnShowDesignXls"
        Me.btnShowDesignXls.Size = New System.Drawing.Size(60, 21)
        Me.btnShowDesignXls.Text = "表示"
        Me.btnShowDesignXls.TabIndex = 3
        Me.btnShowDesignXls.Size = New System.Drawing.Size(60, 23)
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(10, 64)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(124, 19)
        Me.Label62.Text = "デザインシート名"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemToLeft, Me.menuItemToRight, Me.menuItemChange})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'menuItemToLeft
        '
        Me.menuItemToLeft.Name = "menuItemToLeft"
        Me.menuItemToLeft.Text = "列を左に移動"
        '
        'menuItemToRight
        '
        Me.menuItemToRight.Name = "menuItemToRight"
        Me.menuItemToRight.Text = "列を右に移動"
        '
        'menuItemChange
        '
        Me.menuItemChange.Name = "menuItemChange"
        Me.menuItemChange.Text = "出力項目変更"
        '
        'chkSouGokeiOn
        '
        Me.chkSouGokeiOn.Location = New System.Drawing.Point(140, 190)
        Me.chkSouGokeiOn.Name = "chkSouGokeiOn"
        Me.chkSouGokeiOn.Size = New System.Drawing.Size(200, 21)
        Me.chkSouGokeiOn.Text = "総合計行を出力"
        Me.chkSouGokeiOn.TabIndex = 8
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(10, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(300, 19)
        Me.Label52.Text = "出力設定"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelColumn
        '
        Me.btnDelColumn.Location = New System.Drawing.Point(242, 135)
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Size = New System.Drawing.Size(110, 25)
        Me.btnDelColumn.Text = "列削除"
        Me.btnDelColumn.TabIndex = 4
        '
        'lblSyukeiType
        '
        Me.lblSyukeiType.Location = New System.Drawing.Point(140, 112)
        Me.lblSyukeiType.Name = "lblSyukeiType"
        Me.lblSyukeiType.Size = New System.Drawing.Size(160, 19)
        Me.lblSyukeiType.Text = "明細表"
        Me.lblSyukeiType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboJoken
        '
        Me.cboJoken.Location = New System.Drawing.Point(75, 10)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(260, 21)
        Me.cboJoken.TabIndex = 1
        '
        'txtKanseiHinCd
        '
        Me.txtKanseiHinCd.Location = New System.Drawing.Point(140, 150)
        Me.txtKanseiHinCd.Name = "txtKanseiHinCd"
        Me.txtKanseiHinCd.Size = New System.Drawing.Size(80, 21)
        Me.txtKanseiHinCd.TabIndex = 7
        Me.txtKanseiHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKanseiHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 19)
        Me.Label3.Text = "完成品コード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanseiHinmei
        '
        Me.txtKanseiHinmei.Location = New System.Drawing.Point(140, 174)
        Me.txtKanseiHinmei.Name = "txtKanseiHinmei"
        Me.txtKanseiHinmei.Size = New System.Drawing.Size(200, 21)
        Me.txtKanseiHinmei.TabIndex = 8
        '
        'txtKanseiKikaku
        '
        Me.txtKanseiKikaku.Location = New System.Drawing.Point(140, 198)
        Me.txtKanseiKikaku.Name = "txtKanseiKikaku"
        Me.txtKanseiKikaku.Size = New System.Drawing.Size(200, 21)
        Me.txtKanseiKikaku.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 174)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 19)
        Me.Label11.Text = "完成品品名"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(346, 174)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(50, 19)
        Me.Label31.Text = "を含む"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(10, 60)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(124, 19)
        Me.Label59.Text = "並べ替え順2"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(346, 198)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(50, 19)
        Me.Label60.Text = "を含む"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKanseiHinNm2Title
        '
        Me.lblKanseiHinNm2Title.Location = New System.Drawing.Point(10, 198)
        Me.lblKanseiHinNm2Title.Name = "lblKanseiHinNm2Title"
        Me.lblKanseiHinNm2Title.Size = New System.Drawing.Size(124, 19)
        Me.lblKanseiHinNm2Title.Text = "規格"
        Me.lblKanseiHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUkeKinTo
        '
        Me.txtUkeKinTo.Location = New System.Drawing.Point(282, 342)
        Me.txtUkeKinTo.Name = "txtUkeKinTo"
        Me.txtUkeKinTo.Size = New System.Drawing.Size(110, 21)
        Me.txtUkeKinTo.TabIndex = 20
        Me.txtUkeKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 342)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 19)
        Me.Label4.Text = "受入金額"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUkeKinFr
        '
        Me.txtUkeKinFr.Location = New System.Drawing.Point(140, 342)
        Me.txtUkeKinFr.Name = "txtUkeKinFr"
        Me.txtUkeKinFr.Size = New System.Drawing.Size(110, 21)
        Me.txtUkeKinFr.TabIndex = 19
        Me.txtUkeKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 318)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(124, 19)
        Me.Label17.Text = "受入単価"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUkeTankaTo
        '
        Me.txtUkeTankaTo.Location = New System.Drawing.Point(282, 318)
        Me.txtUkeTankaTo.Name = "txtUkeTankaTo"
        Me.txtUkeTankaTo.Size = New System.Drawing.Size(110, 21)
        Me.txtUkeTankaTo.TabIndex = 18
        Me.txtUkeTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtKanseiSurTo
        '
        Me.txtKanseiSurTo.Location = New System.Drawing.Point(282, 294)
        Me.txtKanseiSurTo.Name = "txtKanseiSurTo"
        Me.txtKanseiSurTo.Size = New System.Drawing.Size(110, 21)
        Me.txtKanseiSurTo.TabIndex = 16
        Me.txtKanseiSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 294)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(124, 19)
        Me.Label18.Text = "生産数量"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanseiSurFr
        '
        Me.txtKanseiSurFr.Location = New System.Drawing.Point(140, 294)
        Me.txtKanseiSurFr.Name = "txtKanseiSurFr"
        Me.txtKanseiSurFr.Size = New System.Drawing.Size(110, 21)
        Me.txtKanseiSurFr.TabIndex = 15
        Me.txtKanseiSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(256, 294)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 19)
        Me.Label20.Text = "～"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUkeTankaFr
        '
        Me.txtUkeTankaFr.Location = New System.Drawing.Point(140, 318)
        Me.txtUkeTankaFr.Name = "txtUkeTankaFr"
        Me.txtUkeTankaFr.Size = New System.Drawing.Size(110, 21)
        Me.txtUkeTankaFr.TabIndex = 17
        Me.txtUkeTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(256, 318)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(20, 19)
        Me.Label64.Text = "～"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(10, 126)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(124, 19)
        Me.Label65.Text = "完成品倉庫"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanseiSouko
        '
        Me.txtKanseiSouko.Location = New System.Drawing.Point(140, 126)
        Me.txtKanseiSouko.Name = "txtKanseiSouko"
        Me.txtKanseiSouko.Size = New System.Drawing.Size(80, 21)
        Me.txtKanseiSouko.TabIndex = 6
        Me.txtKanseiSouko.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKanseiSouko.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(256, 342)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(20, 19)
        Me.Label66.Text = "～"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(10, 6)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(300, 19)
        Me.Label67.Text = "構成品（部品）の条件"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSurTo
        '
        Me.txtSurTo.Location = New System.Drawing.Point(282, 270)
        Me.txtSurTo.Name = "txtSurTo"
        Me.txtSurTo.Size = New System.Drawing.Size(110, 21)
        Me.txtSurTo.TabIndex = 15
        Me.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtSurFr
        '
        Me.txtSurFr.Location = New System.Drawing.Point(140, 270)
        Me.txtSurFr.Name = "txtSurFr"
        Me.txtSurFr.Size = New System.Drawing.Size(110, 21)
        Me.txtSurFr.TabIndex = 14
        Me.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(256, 270)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 19)
        Me.Label19.Text = "～"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 270)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 19)
        Me.Label9.Text = "所要数量"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(10, 270)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(124, 19)
        Me.Label30.Text = "品目分類６"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(140, 270)
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd6.TabIndex = 11
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr6
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 244)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(124, 19)
        Me.Label27.Text = "品目分類５"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(140, 244)
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd5.TabIndex = 10
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr5
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 218)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(124, 19)
        Me.Label22.Text = "品目分類４"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(140, 218)
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(80, 21)
        Me.txtHinBnrCd4.TabIndex = 9
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr4
        '
        'chkMeisaiMemoOn
        '
        Me.chkMeisaiMemoOn.Location = New System.Drawing.Point(140, 164)
        Me.chkMeisaiMemoOn.Name = "chkMeisaiMemoOn"
        Me.chkMeisaiMemoOn.Size = New System.Drawing.Size(200, 21)
        Me.chkMeisaiMemoOn.Text = "明細行にメモを出力"
        Me.chkMeisaiMemoOn.TabIndex = 7
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 34)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(124, 19)
        Me.Label38.Text = "改ページ"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMeisaiOff
        '
        Me.pnlMeisaiOff.Controls.Add(Me.lblMeisaiOff)
        Me.pnlMeisaiOff.Location = New System.Drawing.Point(0, 0)
        Me.pnlMeisaiOff.Name = "pnlMeisaiOff"
        Me.pnlMeisaiOff.Size = New System.Drawing.Size(300, 60)
        Me.pnlMeisaiOff.TabIndex = 1
        Me.pnlMeisaiOff.Visible = False
        '
        'lblMeisaiOff
        '
        Me.lblMeisaiOff.Location = New System.Drawing.Point(10, 10)
        Me.lblMeisaiOff.Name = "lblMeisaiOff"
        Me.lblMeisaiOff.Size = New System.Drawing.Size(280, 19)
        Me.lblMeisaiOff.Text = "完成品の合計表では構成品の条件は使用できません"
        Me.lblMeisaiOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGokeiType
        '
        Me.lblGokeiType.Location = New System.Drawing.Point(306, 112)
        Me.lblGokeiType.Name = "lblGokeiType"
        Me.lblGokeiType.Size = New System.Drawing.Size(40, 19)
        Me.lblGokeiType.Text = "0"
        Me.lblGokeiType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGokeiType.Visible = False
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(10, 8)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(300, 19)
        Me.Label39.Text = "集計方法"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotRenbanTo
        '
        Me.txtLotRenbanTo.Location = New System.Drawing.Point(372, 246)
        Me.txtLotRenbanTo.Name = "txtLotRenbanTo"
        Me.txtLotRenbanTo.Size = New System.Drawing.Size(200, 21)
        Me.txtLotRenbanTo.TabIndex = 12
        '
        'txtLotRenbanFr
        '
        Me.txtLotRenbanFr.Location = New System.Drawing.Point(140, 246)
        Me.txtLotRenbanFr.Name = "txtLotRenbanFr"
        Me.txtLotRenbanFr.Size = New System.Drawing.Size(200, 21)
        Me.txtLotRenbanFr.TabIndex = 11
        '
        'txtLotNo
        '
        Me.txtLotNo.Location = New System.Drawing.Point(140, 222)
        Me.txtLotNo.Name = "txtLotNo"
        Me.txtLotNo.Size = New System.Drawing.Size(200, 21)
        Me.txtLotNo.TabIndex = 10
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 222)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(124, 19)
        Me.Label40.Text = "ロットNo"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(10, 246)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(124, 19)
        Me.Label43.Text = "ロット連番"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(346, 246)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(20, 19)
        Me.Label44.Text = "～"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(10, 270)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(124, 19)
        Me.Label35.Text = "賞味期限"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSellByYmdTo
        '
        Me.txtSellByYmdTo.Location = New System.Drawing.Point(272, 270)
        Me.txtSellByYmdTo.Name = "txtSellByYmdTo"
        Me.txtSellByYmdTo.Size = New System.Drawing.Size(100, 21)
        Me.txtSellByYmdTo.TabIndex = 14
        Me.txtSellByYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSellByYmdTo.orgMinValue = "0001/01/01"
        Me.txtSellByYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtSellbyYmdFr
        '
        Me.txtSellbyYmdFr.Location = New System.Drawing.Point(140, 270)
        Me.txtSellbyYmdFr.Name = "txtSellbyYmdFr"
        Me.txtSellbyYmdFr.Size = New System.Drawing.Size(100, 21)
        Me.txtSellbyYmdFr.TabIndex = 13
        Me.txtSellbyYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdFr.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(246, 270)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(20, 19)
        Me.Label32.Text = "～"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSellbyYmdTo_FM
        '
        Me.txtSellbyYmdTo_FM.Location = New System.Drawing.Point(272, 198)
        Me.txtSellbyYmdTo_FM.Name = "txtSellbyYmdTo_FM"
        Me.txtSellbyYmdTo_FM.Size = New System.Drawing.Size(100, 21)
        Me.txtSellbyYmdTo_FM.TabIndex = 10
        Me.txtSellbyYmdTo_FM.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdTo_FM.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdTo_FM.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(246, 198)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(20, 19)
        Me.Label47.Text = "～"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSellbyYmdFr_FM
        '
        Me.txtSellbyYmdFr_FM.Location = New System.Drawing.Point(140, 198)
        Me.txtSellbyYmdFr_FM.Name = "txtSellbyYmdFr_FM"
        Me.txtSellbyYmdFr_FM.Size = New System.Drawing.Size(100, 21)
        Me.txtSellbyYmdFr_FM.TabIndex = 9
        Me.txtSellbyYmdFr_FM.orgMaxValue = "9999/12/31"
        Me.txtSellbyYmdFr_FM.orgMinValue = "0001/01/01"
        Me.txtSellbyYmdFr_FM.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(10, 198)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(124, 19)
        Me.Label45.Text = "構成品賞味期限"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotRenbanTo_FM
        '
        Me.txtLotRenbanTo_FM.Location = New System.Drawing.Point(372, 174)
        Me.txtLotRenbanTo_FM.Name = "txtLotRenbanTo_FM"
        Me.txtLotRenbanTo_FM.Size = New System.Drawing.Size(200, 21)
        Me.txtLotRenbanTo_FM.TabIndex = 8
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(346, 174)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(20, 19)
        Me.Label26.Text = "～"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotRenbanFr_FM
        '
        Me.txtLotRenbanFr_FM.Location = New System.Drawing.Point(140, 174)
        Me.txtLotRenbanFr_FM.Name = "txtLotRenbanFr_FM"
        Me.txtLotRenbanFr_FM.Size = New System.Drawing.Size(200, 21)
        Me.txtLotRenbanFr_FM.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 174)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 19)
        Me.Label8.Text = "構成品ロット連番"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLotNo_FM
        '
        Me.txtLotNo_FM.Location = New System.Drawing.Point(140, 150)
        Me.txtLotNo_FM.Name = "txtLotNo_FM"
        Me.txtLotNo_FM.Size = New System.Drawing.Size(200, 21)
        Me.txtLotNo_FM.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 19)
        Me.Label5.Text = "構成品ロットNo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cboKey1)
        Me.Panel3.Controls.Add(Me.chkGokeiOn1)
        Me.Panel3.Controls.Add(Me.Label59)
        Me.Panel3.Controls.Add(Me.cboKey2)
        Me.Panel3.Controls.Add(Me.chkGokeiOn2)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.cboKey3)
        Me.Panel3.Controls.Add(Me.chkGokeiOn3)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Controls.Add(Me.lblSyukeiType)
        Me.Panel3.Controls.Add(Me.lblGokeiType)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.lblLineCount)
        Me.Panel3.Controls.Add(Me.Label51)
        Me.Panel3.Controls.Add(Me.chkMeisaiMemoOn)
        Me.Panel3.Controls.Add(Me.Label58)
        Me.Panel3.Controls.Add(Me.chkSouGokeiOn)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Name = "Panel3"
        Me.Panel3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label52)
        Me.Panel4.Controls.Add(Me.Label38)
        Me.Panel4.Controls.Add(Me.chkKaiPage)
        Me.Panel4.Controls.Add(Me.Label62)
        Me.Panel4.Controls.Add(Me.txtDesignSheetNm)
        Me.Panel4.Controls.Add(Me.btnShowDesignXls)
        Me.Panel4.Controls.Add(Me.Label48)
        Me.Panel4.Controls.Add(Me.txtPageRowCount)
        Me.Panel4.Controls.Add(Me.Label53)
        Me.Panel4.Controls.Add(Me.txtDataStartLine)
        Me.Panel4.Controls.Add(Me.Label54)
        Me.Panel4.Controls.Add(Me.Label61)
        Me.Panel4.Controls.Add(Me.cboPrinter)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Name = "Panel4"
        Me.Panel4.TabIndex = 0
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 94)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(124, 19)
        Me.Label48.Text = "1ページ行数"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 124)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(124, 19)
        Me.Label53.Text = "データ開始行"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDataStartLine
        '
        Me.txtDataStartLine.Location = New System.Drawing.Point(140, 124)
        Me.txtDataStartLine.Name = "txtDataStartLine"
        Me.txtDataStartLine.Size = New System.Drawing.Size(80, 21)
        Me.txtDataStartLine.TabIndex = 5
        Me.txtDataStartLine.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'txtPageRowCount
        '
        Me.txtPageRowCount.Location = New System.Drawing.Point(140, 94)
        Me.txtPageRowCount.Name = "txtPageRowCount"
        Me.txtPageRowCount.Size = New System.Drawing.Size(80, 21)
        Me.txtPageRowCount.TabIndex = 4
        Me.txtPageRowCount.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(226, 124)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(40, 19)
        Me.Label54.Text = "行目"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(10, 154)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(124, 19)
        Me.Label61.Text = "プリンタ"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompletedGoodsLotForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 600)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tab1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LZ62_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "生産明細表 詳細設定"
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.tab1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.pnlTab3.ResumeLayout(False)
        Me.pnlMark.ResumeLayout(False)
        Me.pnlTab2.ResumeLayout(False)
        Me.pnlTab1.ResumeLayout(False)
        Me.pnlMeisaiOff.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.pnlKoumokuGoukei.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
