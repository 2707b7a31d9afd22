Partial Class FRM_M42_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType2 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboItiranKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.lblShaSim = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lblTikuRm = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label65 = New System.Windows.Forms.Label()
        Me.lblSirskBnrNm1 = New System.Windows.Forms.Label()
        Me.cboChuPrnFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtSirskBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblSirskBnrNm2 = New System.Windows.Forms.Label()
        Me.txtSirskBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblSirskBnrNm3 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSirskBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboTkaSyurui = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSirskBnrNm4 = New System.Windows.Forms.Label()
        Me.txtSirskBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskBnrNm5 = New System.Windows.Forms.Label()
        Me.txtSirskBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbn1 = New System.Windows.Forms.Label()
        Me.lblSirskKbn2 = New System.Windows.Forms.Label()
        Me.lblSirskKbn3 = New System.Windows.Forms.Label()
        Me.lblSirskKbn4 = New System.Windows.Forms.Label()
        Me.lblSirskKbn5 = New System.Windows.Forms.Label()
        Me.pnlKobetu_Fb = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtFbKozaNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbfl = New System.Windows.Forms.Label()
        Me.cboFbTakoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboFbFuriHouFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblFbTesuryo = New System.Windows.Forms.Label()
        Me.txtFbTesuryo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboFbTesuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtFbKozaKn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbBankCd = New System.Windows.Forms.Label()
        Me.cboFbKozaSyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblFbBankNm = New System.Windows.Forms.Label()
        Me.txtFbSitenKn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbSitenCd = New System.Windows.Forms.Label()
        Me.txtFbSitenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbSitenNm = New System.Windows.Forms.Label()
        Me.txtFbSitenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbKozaNo = New System.Windows.Forms.Label()
        Me.txtFbBankkn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbKozaKn = New System.Windows.Forms.Label()
        Me.txtFbBankNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbTesuryoFl = New System.Windows.Forms.Label()
        Me.txtFbBankCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkFbFl = New MiteRio.Ctl_ColorCheck()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblFbBankkn = New System.Windows.Forms.Label()
        Me.lblFbFuriHouFl = New System.Windows.Forms.Label()
        Me.lblFbSitenKn = New System.Windows.Forms.Label()
        Me.lblFbKozaSyu = New System.Windows.Forms.Label()
        Me.pnlKobetu_Kaikei = New System.Windows.Forms.Panel()
        Me.lblYayoiHjo = New System.Windows.Forms.Label()
        Me.txtYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBugyoTorisk = New System.Windows.Forms.Label()
        Me.lblDaijinHjo = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txtSousaiTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSousaiTokskRm = New System.Windows.Forms.Label()
        Me.cboSirskSyubetu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTaxHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKozaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.cboGenkakeFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTesuuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtTegataSite = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSihskRm = New System.Windows.Forms.Label()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKaisyuTudo = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.chkOyaFl = New MiteRio.Ctl_ColorCheck()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.pnlSime = New System.Windows.Forms.Panel()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeSyu = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btnYoteiKakunin = New System.Windows.Forms.Button()
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKaisyuCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboSimeYmd2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKaisyuCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboSimeYmd3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEigTntCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboSiyoKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTelno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlGaikoku = New System.Windows.Forms.Panel()
        Me.radGaikoku_No = New MiteRio.Ctl_ColorRadio()
        Me.radGaikoku_Yes = New MiteRio.Ctl_ColorRadio()
        Me.txtFaxno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTukaCd_Title = New System.Windows.Forms.Label()
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblGaikoku_Title = New System.Windows.Forms.Label()
        Me.txtAdr4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMail = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtUrl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnMail = New System.Windows.Forms.Button()
        Me.btnUrl = New System.Windows.Forms.Button()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpinButton1 = New GrapeCity.Win.Editors.SpinButton()
        Me.SpinButton2 = New GrapeCity.Win.Editors.SpinButton()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.txtFindAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtFindSimebi = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkFindTaxProcNasi = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcIkkatu = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcUti = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcSoto = New MiteRio.Ctl_ColorCheck()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkFindSimeTudo = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSimeSyu = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSimeTuki = New MiteRio.Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkFindGakikokuSoto = New MiteRio.Ctl_ColorCheck()
        Me.chkFindGakikokuUti = New MiteRio.Ctl_ColorCheck()
        Me.txtFindSirskBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtFindSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindSirskBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindSirskBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindSirskBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindSirskBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblItiranHinBnr5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr4 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr3 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr2 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label()
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.txtJoken = New MiteRio.Ctl_GcColorText(Me.components)
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu.SuspendLayout()
        Me.pnlKobetuBody.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu_Fb.SuspendLayout()
        CType(Me.txtFbKozaNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFbTakoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFbFuriHouFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbTesuryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFbTesuryoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbKozaKn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFbKozaSyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbSitenKn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbSitenNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbSitenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbBankkn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbBankNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFbBankCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu_Kaikei.SuspendLayout()
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.txtSousaiTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSirskSyubetu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSime.SuspendLayout()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGaikoku.SuspendLayout()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        Me.grpJokenSyosai.SuspendLayout()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtFindSirskBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSirskBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSirskBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSirskBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSirskBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.Size = New System.Drawing.Size(905, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = "表示変更"
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷､出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(905, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "仕入先登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(3, 96)
        Me.pnl1.Size = New System.Drawing.Size(896, 336)
        Me.pnl1.TabIndex = 1
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(25, 205)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranBugyoTorisk
        '
        Me.txtItiranBugyoTorisk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranBugyoTorisk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranBugyoTorisk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.All
        Me.txtItiranBugyoTorisk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoTorisk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoTorisk.DropDown.AllowDrop = False
        Me.txtItiranBugyoTorisk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoTorisk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranBugyoTorisk.HighlightText = True
        Me.txtItiranBugyoTorisk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoTorisk.Location = New System.Drawing.Point(500, 5)
        Me.txtItiranBugyoTorisk.MaxLength = 20
        Me.txtItiranBugyoTorisk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoTorisk.Name = "txtItiranBugyoTorisk"
        Me.txtItiranBugyoTorisk.Size = New System.Drawing.Size(118, 19)
        Me.txtItiranBugyoTorisk.TabIndex = 10
        Me.txtItiranBugyoTorisk.Text = "1234"
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranDaijinHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.All
        Me.txtItiranDaijinHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinHjo.DropDown.AllowDrop = False
        Me.txtItiranDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranDaijinHjo.HighlightText = True
        Me.txtItiranDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(429, 45)
        Me.txtItiranDaijinHjo.MaxLength = 20
        Me.txtItiranDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(63, 19)
        Me.txtItiranDaijinHjo.TabIndex = 8
        Me.txtItiranDaijinHjo.Text = "1234"
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranYayoiHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranYayoiHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYayoiHjo.DropDown.AllowDrop = False
        Me.txtItiranYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranYayoiHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranYayoiHjo.HighlightText = True
        Me.txtItiranYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(429, 24)
        Me.txtItiranYayoiHjo.MaxLength = 24
        Me.txtItiranYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(189, 19)
        Me.txtItiranYayoiHjo.TabIndex = 9
        Me.txtItiranYayoiHjo.Text = "弥生補助ＱＫＫＫＫＱＫＫ"
        '
        'cboItiranKeisyoNm
        '
        Me.cboItiranKeisyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboItiranKeisyoNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranKeisyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranKeisyoNm.DropDown.AllowResize = False
        Me.cboItiranKeisyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.cboItiranKeisyoNm.HighlightText = True
        Me.cboItiranKeisyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboItiranKeisyoNm.ListHeaderPane.Visible = False
        Me.cboItiranKeisyoNm.Location = New System.Drawing.Point(324, 3)
        Me.cboItiranKeisyoNm.Name = "cboItiranKeisyoNm"
        Me.cboItiranKeisyoNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranKeisyoNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranKeisyoNm}, New String() {"SwitchDropDown"}))
        Me.cboItiranKeisyoNm.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranKeisyoNm.Spin.AllowSpin = False
        Me.cboItiranKeisyoNm.Spin.SpinOnKeys = False
        Me.cboItiranKeisyoNm.TabIndex = 7
        Me.cboItiranKeisyoNm.Text = "ＫＫ"
        Me.cboItiranKeisyoNm.Visible = False
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(12, 3)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 0
        Me.cboItiranCombo.Visible = False
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(12, 28)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Throw
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SwitchDropDown", "SetNow"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.Spin.Wrap = False
        Me.txtItiranDate.TabIndex = 4
        Me.txtItiranDate.Value = New Date(2010, 6, 28, 1, 21, 13, 0)
        Me.txtItiranDate.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(181, 3)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Throw
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 2
        Me.txtItiranNum.Visible = False
        '
        'txtItiranKm
        '
        Me.txtItiranKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKm.DropDown.AllowDrop = False
        Me.txtItiranKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranKm.Format = "aA9K"
        Me.txtItiranKm.HighlightText = True
        Me.txtItiranKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranKm.Location = New System.Drawing.Point(192, 24)
        Me.txtItiranKm.MaxLength = 30
        Me.txtItiranKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(221, 20)
        Me.txtItiranKm.TabIndex = 6
        Me.txtItiranKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        Me.txtItiranKm.Visible = False
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranMstCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(90, 5)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Me.lblTanRm
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedValidCheck = False
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtItiranMstCd.Size = New System.Drawing.Size(80, 20)
        Me.txtItiranMstCd.TabIndex = 1
        Me.txtItiranMstCd.Text = "1234567"
        Me.txtItiranMstCd.Visible = False
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(169, 57)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTanRm.TabIndex = 39
        Me.lblTanRm.Text = "仕入先略名"
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(95, 28)
        Me.txtItiranStr.MaxLength = 20
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranStr.TabIndex = 5
        Me.txtItiranStr.Text = "分類名"
        Me.txtItiranStr.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disabled
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Tile
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(243, 4)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 3
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(12, 45)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.BackColor = System.Drawing.Color.Empty
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.ForeColor = System.Drawing.Color.Empty
        NamedStyle2.Locked = True
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 363)
        Me.spdMaster.TabIndex = 11
        Me.spdMaster.SetViewportLeftColumn(0, 0, 4)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 501
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234567
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        DateTimeCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType1.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 4).CellType = DateTimeCellType1
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType2.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
        DateTimeCellType2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType2.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType2
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 31.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 291.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 118.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 111.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 81.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 43.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.FrozenColumnCount = 4
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKobetu
        '
        Me.pnlKobetu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetu.Controls.Add(Me.Panel2)
        Me.pnlKobetu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
