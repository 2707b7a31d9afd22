Partial Class FRM_LU03_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboJoken = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnHozonSakujo = New System.Windows.Forms.Button()
        Me.btnHozonUwagaki = New System.Windows.Forms.Button()
        Me.btnHozonNamae = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkKaiPage = New MiteRio.Ctl_ColorCheck()
        Me.chkZeiKomi = New MiteRio.Ctl_ColorCheck()
        Me.cboKey3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKey1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkMeisaiKeiOn = New MiteRio.Ctl_ColorCheck()
        Me.chkMeisaiLossOn = New MiteRio.Ctl_ColorCheck()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.chkJyuRelay_Nasi = New MiteRio.Ctl_ColorCheck()
        Me.chkJyuRelay_Ari = New MiteRio.Ctl_ColorCheck()
        Me.chkMeisaiMemoOn = New MiteRio.Ctl_ColorCheck()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lblSyukeiType = New System.Windows.Forms.Label()
        Me.chkSouGokeiOn = New MiteRio.Ctl_ColorCheck()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.chkGokeiOn3 = New MiteRio.Ctl_ColorCheck()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkGokeiOn2 = New MiteRio.Ctl_ColorCheck()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.chkGokeiOn1 = New MiteRio.Ctl_ColorCheck()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lblLineCount = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel()
        Me.lblKoumokuGoukei = New System.Windows.Forms.Label()
        Me.btnDelColumn = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.txtRateTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtRateFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblRate_Kara = New System.Windows.Forms.Label()
        Me.lblRate_Title = New System.Windows.Forms.Label()
        Me.lblTukaCd_Title = New System.Windows.Forms.Label()
        Me.lblVesselName_Fukumu = New System.Windows.Forms.Label()
        Me.lblShipVia_Fukumu = New System.Windows.Forms.Label()
        Me.lblVesselName_Title = New System.Windows.Forms.Label()
        Me.lblShipVia_Title = New System.Windows.Forms.Label()
        Me.txtVesselName = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtShipVia = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtChgYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtChgYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkMitStateSittyu = New MiteRio.Ctl_ColorCheck()
        Me.chkMitStateKari = New MiteRio.Ctl_ColorCheck()
        Me.chkMitStateMitumori = New MiteRio.Ctl_ColorCheck()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuTitle = New System.Windows.Forms.Label()
        Me.lblTekiyouHukumu = New System.Windows.Forms.Label()
        Me.txtTekiyou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmeiTitle = New System.Windows.Forms.Label()
        Me.lblMemoHukumu = New System.Windows.Forms.Label()
        Me.lblMemoTitle = New System.Windows.Forms.Label()
        Me.lblKenmeiHukumu = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.txtYukoKigen = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMemo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuBasyo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTorihiki = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuKigen = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTekiyouTitle = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMitNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtMitNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtNounyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.txtGaiKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtGaiTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblGaiKin_Kin = New System.Windows.Forms.Label()
        Me.lblGaiTanka_Kara = New System.Windows.Forms.Label()
        Me.txtGaiTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtGaiKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblGaiTanka_Title = New System.Windows.Forms.Label()
        Me.lblGaiKin_Title = New System.Windows.Forms.Label()
        Me.txtJurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtJurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCaseSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtIriSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtCaseSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtIriSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblCaseSurTitle = New System.Windows.Forms.Label()
        Me.lblIriSurTitle = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKinTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboDenkuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTankaTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.txtSurTo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.pnlMark = New System.Windows.Forms.Panel()
        Me.radMarkAll = New MiteRio.Ctl_ColorRadio()
        Me.radMarkNasi = New MiteRio.Ctl_ColorRadio()
        Me.radMarkAri = New MiteRio.Ctl_ColorRadio()
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboKazeiRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHinSyuRm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtSurFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txtTankaFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKinFr = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblSirskTitle = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblSoukoTitle = New System.Windows.Forms.Label()
        Me.lblHinNm2Title = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlTab3 = New System.Windows.Forms.Panel()
        Me.lblGaikokuFl_Title = New System.Windows.Forms.Label()
        Me.chkGaikoku_Soto = New MiteRio.Ctl_ColorCheck()
        Me.chkGaikoku_Uti = New MiteRio.Ctl_ColorCheck()
        Me.lblTokBnrNm3 = New System.Windows.Forms.Label()
        Me.lblTokBnrNm2 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokBnrNm5 = New System.Windows.Forms.Label()
        Me.lblTokBnrNm4 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.lblTokTanRm = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokBukaRm = New System.Windows.Forms.Label()
        Me.txtTokSime = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokBnrNm1 = New System.Windows.Forms.Label()
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokBukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.pnl6 = New System.Windows.Forms.Panel()
        Me.txtDesignSheetNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnShowDesignXls = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDataStartLine = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtPageRowCount = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlKoumokuGoukei.SuspendLayout()
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        CType(Me.txtRateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRateFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVesselName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShipVia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYukoKigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuBasyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihiki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuKigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        CType(Me.txtGaiKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGaiTankaTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGaiTankaFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGaiKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCaseSurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIriSurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCaseSurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIriSurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMark.SuspendLayout()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazeiRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.pnlTab3.SuspendLayout()
        CType(Me.txtTokBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.pnl6.SuspendLayout()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "帳票種類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Controls.Add(Me.btnHozonSakujo)
        Me.Panel1.Controls.Add(Me.btnHozonUwagaki)
        Me.Panel1.Controls.Add(Me.btnHozonNamae)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(828, 43)
        Me.Panel1.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJoken.DropDown.AllowResize = False
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(89, 10)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJoken, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJoken}, New String() {"SwitchDropDown"}))
        Me.cboJoken.Size = New System.Drawing.Size(269, 19)
        Me.cboJoken.TabIndex = 0
        '
        'btnHozonSakujo
        '
        Me.btnHozonSakujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonSakujo.ForeColor = System.Drawing.Color.White
        Me.btnHozonSakujo.Location = New System.Drawing.Point(647, 7)
        Me.btnHozonSakujo.Name = "btnHozonSakujo"
        Me.btnHozonSakujo.Size = New System.Drawing.Size(85, 25)
        Me.btnHozonSakujo.TabIndex = 3
        Me.btnHozonSakujo.Text = "削除(&D)"
        Me.btnHozonSakujo.UseVisualStyleBackColor = False
        '
        'btnHozonUwagaki
        '
        Me.btnHozonUwagaki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonUwagaki.ForeColor = System.Drawing.Color.White
        Me.btnHozonUwagaki.Location = New System.Drawing.Point(364, 7)
        Me.btnHozonUwagaki.Name = "btnHozonUwagaki"
        Me.btnHozonUwagaki.Size = New System.Drawing.Size(107, 25)
        Me.btnHozonUwagaki.TabIndex = 1
        Me.btnHozonUwagaki.Text = "上書保存(&S)"
        Me.btnHozonUwagaki.UseVisualStyleBackColor = False
        '
        'btnHozonNamae
        '
        Me.btnHozonNamae.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHozonNamae.ForeColor = System.Drawing.Color.White
        Me.btnHozonNamae.Location = New System.Drawing.Point(475, 7)
        Me.btnHozonNamae.Name = "btnHozonNamae"
        Me.btnHozonNamae.Size = New System.Drawing.Size(168, 25)
        Me.btnHozonNamae.TabIndex = 2
        Me.btnHozonNamae.Text = "名前を付けて保存(&A)"
        Me.btnHozonNamae.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(15, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "改ページ"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.chkKaiPage.ForeColor = System.Drawing.Color.Black
        Me.chkKaiPage.Location = New System.Drawing.Point(98, 13)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(222, 17)
        Me.chkKaiPage.TabIndex = 0
        Me.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする"
        Me.chkKaiPage.UseVisualStyleBackColor = False
        '
        'chkZeiKomi
        '
        Me.chkZeiKomi.AutoSize = True
        Me.chkZeiKomi.Checked = True
        Me.chkZeiKomi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZeiKomi.Location = New System.Drawing.Point(101, 161)
        Me.chkZeiKomi.Name = "chkZeiKomi"
        Me.chkZeiKomi.Size = New System.Drawing.Size(68, 17)
        Me.chkZeiKomi.TabIndex = 11
        Me.chkZeiKomi.Text = "税込み"
        Me.chkZeiKomi.UseVisualStyleBackColor = True
        '
        'cboKey3
        '
        Me.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey3.DropDown.AllowResize = False
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(95, 62)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey3.Size = New System.Drawing.Size(120, 19)
        Me.cboKey3.TabIndex = 4
        '
        'cboKey2
        '
        Me.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey2.DropDown.AllowResize = False
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(95, 41)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey2.Size = New System.Drawing.Size(120, 19)
        Me.cboKey2.TabIndex = 2
        '
        'cboKey1
        '
        Me.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKey1.BackColor = System.Drawing.Color.White
        Me.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKey1.DropDown.AllowResize = False
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKey1.ForeColor = System.Drawing.Color.Black
        Me.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(95, 19)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKey1.Size = New System.Drawing.Size(120, 19)
        Me.cboKey1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(7, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "状況"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.Location = New System.Drawing.Point(5, 49)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(811, 348)
        Me.tab1.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(803, 321)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "全般"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkMeisaiKeiOn)
        Me.Panel3.Controls.Add(Me.chkMeisaiLossOn)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label58)
        Me.Panel3.Controls.Add(Me.chkJyuRelay_Nasi)
        Me.Panel3.Controls.Add(Me.chkJyuRelay_Ari)
        Me.Panel3.Controls.Add(Me.chkMeisaiMemoOn)
        Me.Panel3.Controls.Add(Me.cboKey3)
        Me.Panel3.Controls.Add(Me.Label72)
        Me.Panel3.Controls.Add(Me.Label54)
        Me.Panel3.Controls.Add(Me.cboKey2)
        Me.Panel3.Controls.Add(Me.lblSyukeiType)
        Me.Panel3.Controls.Add(Me.cboKey1)
        Me.Panel3.Controls.Add(Me.chkSouGokeiOn)
        Me.Panel3.Controls.Add(Me.chkZeiKomi)
        Me.Panel3.Controls.Add(Me.Label52)
        Me.Panel3.Controls.Add(Me.Label59)
        Me.Panel3.Controls.Add(Me.chkGokeiOn3)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.chkGokeiOn2)
        Me.Panel3.Controls.Add(Me.Label51)
        Me.Panel3.Controls.Add(Me.chkGokeiOn1)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.lblLineCount)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(797, 315)
        Me.Panel3.TabIndex = 42
        '
        'chkMeisaiKeiOn
        '
        Me.chkMeisaiKeiOn.AutoSize = True
        Me.chkMeisaiKeiOn.Location = New System.Drawing.Point(505, 116)
        Me.chkMeisaiKeiOn.Name = "chkMeisaiKeiOn"
        Me.chkMeisaiKeiOn.Size = New System.Drawing.Size(82, 17)
        Me.chkMeisaiKeiOn.TabIndex = 8
        Me.chkMeisaiKeiOn.Text = "表示する"
        Me.chkMeisaiKeiOn.UseVisualStyleBackColor = True
        '
        'chkMeisaiLossOn
        '
        Me.chkMeisaiLossOn.AutoSize = True
        Me.chkMeisaiLossOn.Location = New System.Drawing.Point(301, 116)
        Me.chkMeisaiLossOn.Name = "chkMeisaiLossOn"
        Me.chkMeisaiLossOn.Size = New System.Drawing.Size(82, 17)
        Me.chkMeisaiLossOn.TabIndex = 7
        Me.chkMeisaiLossOn.Text = "表示する"
        Me.chkMeisaiLossOn.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(422, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 19)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "小計中計"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(218, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "失注行"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label58.Location = New System.Drawing.Point(18, 19)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(77, 19)
        Me.Label58.TabIndex = 33
        Me.Label58.Text = "並べ替え"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkJyuRelay_Nasi
        '
        Me.chkJyuRelay_Nasi.AutoSize = True
        Me.chkJyuRelay_Nasi.Location = New System.Drawing.Point(161, 138)
        Me.chkJyuRelay_Nasi.Name = "chkJyuRelay_Nasi"
        Me.chkJyuRelay_Nasi.Size = New System.Drawing.Size(54, 17)
        Me.chkJyuRelay_Nasi.TabIndex = 10
        Me.chkJyuRelay_Nasi.Text = "なし"
        Me.chkJyuRelay_Nasi.UseVisualStyleBackColor = True
        '
        'chkJyuRelay_Ari
        '
        Me.chkJyuRelay_Ari.AutoSize = True
        Me.chkJyuRelay_Ari.Location = New System.Drawing.Point(101, 138)
        Me.chkJyuRelay_Ari.Name = "chkJyuRelay_Ari"
        Me.chkJyuRelay_Ari.Size = New System.Drawing.Size(54, 17)
        Me.chkJyuRelay_Ari.TabIndex = 9
        Me.chkJyuRelay_Ari.Text = "あり"
        Me.chkJyuRelay_Ari.UseVisualStyleBackColor = True
        '
        'chkMeisaiMemoOn
        '
        Me.chkMeisaiMemoOn.AutoSize = True
        Me.chkMeisaiMemoOn.Location = New System.Drawing.Point(101, 116)
        Me.chkMeisaiMemoOn.Name = "chkMeisaiMemoOn"
        Me.chkMeisaiMemoOn.Size = New System.Drawing.Size(82, 17)
        Me.chkMeisaiMemoOn.TabIndex = 6
        Me.chkMeisaiMemoOn.Text = "表示する"
        Me.chkMeisaiMemoOn.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label72.Location = New System.Drawing.Point(18, 136)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(77, 19)
        Me.Label72.TabIndex = 41
        Me.Label72.Text = "受注"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label54.Location = New System.Drawing.Point(18, 114)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 19)
        Me.Label54.TabIndex = 41
        Me.Label54.Text = "メモ行"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyukeiType
        '
        Me.lblSyukeiType.AutoSize = True
        Me.lblSyukeiType.Location = New System.Drawing.Point(101, 95)
        Me.lblSyukeiType.Name = "lblSyukeiType"
        Me.lblSyukeiType.Size = New System.Drawing.Size(49, 13)
        Me.lblSyukeiType.TabIndex = 40
        Me.lblSyukeiType.Text = "明細表"
        '
        'chkSouGokeiOn
        '
        Me.chkSouGokeiOn.AutoSize = True
        Me.chkSouGokeiOn.Location = New System.Drawing.Point(101, 184)
        Me.chkSouGokeiOn.Name = "chkSouGokeiOn"
        Me.chkSouGokeiOn.Size = New System.Drawing.Size(82, 17)
        Me.chkSouGokeiOn.TabIndex = 12
        Me.chkSouGokeiOn.Text = "表示する"
        Me.chkSouGokeiOn.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label52.Location = New System.Drawing.Point(18, 182)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(77, 19)
        Me.Label52.TabIndex = 39
        Me.Label52.Text = "総合計"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label59.Location = New System.Drawing.Point(18, 159)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(77, 19)
        Me.Label59.TabIndex = 35
        Me.Label59.Text = "税出力"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGokeiOn3
        '
        Me.chkGokeiOn3.AutoSize = True
        Me.chkGokeiOn3.Location = New System.Drawing.Point(221, 64)
        Me.chkGokeiOn3.Name = "chkGokeiOn3"
        Me.chkGokeiOn3.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn3.TabIndex = 5
        Me.chkGokeiOn3.Text = "合計表示"
        Me.chkGokeiOn3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(18, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 19)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "集計タイプ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGokeiOn2
        '
        Me.chkGokeiOn2.AutoSize = True
        Me.chkGokeiOn2.Location = New System.Drawing.Point(221, 42)
        Me.chkGokeiOn2.Name = "chkGokeiOn2"
        Me.chkGokeiOn2.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn2.TabIndex = 3
        Me.chkGokeiOn2.Text = "合計表示"
        Me.chkGokeiOn2.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Location = New System.Drawing.Point(18, 41)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(77, 19)
        Me.Label51.TabIndex = 36
        Me.Label51.Text = "並べ替え"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkGokeiOn1
        '
        Me.chkGokeiOn1.AutoSize = True
        Me.chkGokeiOn1.Location = New System.Drawing.Point(221, 21)
        Me.chkGokeiOn1.Name = "chkGokeiOn1"
        Me.chkGokeiOn1.Size = New System.Drawing.Size(82, 17)
        Me.chkGokeiOn1.TabIndex = 1
        Me.chkGokeiOn1.Text = "合計表示"
        Me.chkGokeiOn1.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(18, 62)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(77, 19)
        Me.Label46.TabIndex = 37
        Me.Label46.Text = "並べ替え"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLineCount
        '
        Me.lblLineCount.AutoSize = True
        Me.lblLineCount.Location = New System.Drawing.Point(301, 95)
        Me.lblLineCount.Name = "lblLineCount"
        Me.lblLineCount.Size = New System.Drawing.Size(63, 13)
        Me.lblLineCount.TabIndex = 7
        Me.lblLineCount.Text = "１行形式"
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(218, 92)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 19)
        Me.Label50.TabIndex = 38
        Me.Label50.Text = "出力形式"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(803, 321)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "出力項目選択"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlKoumokuGoukei)
        Me.Panel2.Controls.Add(Me.btnDelColumn)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.spdOutputItem)
        Me.Panel2.Controls.Add(Me.btnMoveLeft)
        Me.Panel2.Controls.Add(Me.btnAddColumn)
        Me.Panel2.Controls.Add(Me.btnMoveRight)
        Me.Panel2.Controls.Add(Me.btnSelectOutput)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(797, 315)
        Me.Panel2.TabIndex = 2
        '
        'pnlKoumokuGoukei
        '
        Me.pnlKoumokuGoukei.BackColor = System.Drawing.Color.Gray
        Me.pnlKoumokuGoukei.Controls.Add(Me.lblKoumokuGoukei)
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(267, 229)
        Me.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei"
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(427, 100)
        Me.pnlKoumokuGoukei.TabIndex = 2
        Me.pnlKoumokuGoukei.Visible = False
        '
        'lblKoumokuGoukei
        '
        Me.lblKoumokuGoukei.ForeColor = System.Drawing.Color.White
        Me.lblKoumokuGoukei.Location = New System.Drawing.Point(3, 24)
        Me.lblKoumokuGoukei.Name = "lblKoumokuGoukei"
        Me.lblKoumokuGoukei.Size = New System.Drawing.Size(245, 13)
        Me.lblKoumokuGoukei.TabIndex = 0
        Me.lblKoumokuGoukei.Text = "合計表は出力項目の選択はできません"
        Me.lblKoumokuGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDelColumn
        '
        Me.btnDelColumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelColumn.ForeColor = System.Drawing.Color.White
        Me.btnDelColumn.Location = New System.Drawing.Point(603, 149)
        Me.btnDelColumn.Name = "btnDelColumn"
        Me.btnDelColumn.Size = New System.Drawing.Size(105, 23)
        Me.btnDelColumn.TabIndex = 4
        Me.btnDelColumn.Text = "列を削除(&K)"
        Me.btnDelColumn.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(15, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(651, 13)
        Me.Label49.TabIndex = 3
        Me.Label49.Text = "出力項目を変更する場合は変更したい場所を選択して「出力項目変更」ボタンをクリックしてください"
        '
        'spdOutputItem
        '
        Me.spdOutputItem.AccessibleDescription = "spdOutputItem, Shteet2, Row 0, Column 0, "
        Me.spdOutputItem.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdOutputItem.Location = New System.Drawing.Point(9, 50)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        Me.spdOutputItem.Size = New System.Drawing.Size(699, 87)
        Me.spdOutputItem.TabIndex = 0
        Me.spdOutputItem.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "spdOutputItem_Sheet1"
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdOutputItem_Sheet1.ColumnCount = 1
        Me.spdOutputItem_Sheet1.RowCount = 1
        Me.spdOutputItem_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.spdOutputItem_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdOutputItem_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdOutputItem_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdOutputItem_Sheet1.DefaultStyle.CellType = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdOutputItem_Sheet1.DefaultStyle.Locked = True
        Me.spdOutputItem_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdOutputItem_Sheet1.DefaultStyle.Renderer = TextCellType1
        Me.spdOutputItem_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdOutputItem_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdOutputItem_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdOutputItem_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdOutputItem_Sheet1.GrayAreaBackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.spdOutputItem_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dotted, System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(108, Byte), Integer)))
        Me.spdOutputItem_Sheet1.Protect = True
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdOutputItem_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdOutputItem_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
