' CustomerEntryForm のフォームレイアウト（このフォームの宣言とコードが使うコントロールから、いちばん簡素な形で書いたもの）
Partial Class CustomerEntryForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomerEntryForm))
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.btnUrl = New System.Windows.Forms.Button()
        Me.btnMail = New System.Windows.Forms.Button()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.txtTokskBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpecialBannerNameLabel1 = New System.Windows.Forms.Label()
        Me.cboTokskSyubetu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.SequenceCodeBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SequenceNameLabel = New System.Windows.Forms.Label()
        Me.lblSeiqSim = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblTokskKbn5 = New System.Windows.Forms.Label()
        Me.lblTokskKbn4 = New System.Windows.Forms.Label()
        Me.lblTokskKbn3 = New System.Windows.Forms.Label()
        Me.lblTokskKbn2 = New System.Windows.Forms.Label()
        Me.lblTokskKbn1 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboGenkakeFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.TaxRoundingFlagCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.AmountRoundingFlagCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTkaSyurui = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblSoufu = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtSoufuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoufuRm = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblUnsou = New System.Windows.Forms.Label()
        Me.txtTegataSite = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.AuxiliaryVoucherLabel = New System.Windows.Forms.Label()
        Me.AccountingRemarkBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DeliveryPrintFlagCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label65 = New System.Windows.Forms.Label()
        Me.ClaimPrintFlagCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cboTesuuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd3 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd2 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label45 = New System.Windows.Forms.Label()
        Me.pnlSime = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtUnsouCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblUnsouRm = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.BusinessCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.AccountCodeBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.AccountNameLabel = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeSyu = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.cboKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboItiranKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.cboChuketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cboChuketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHonketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.cboHonketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBugyoTorisk = New System.Windows.Forms.Label()
        Me.txtItiranBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txtSousaiSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSousaiSirskRm = New System.Windows.Forms.Label()
        Me.txtKaisyuCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKaisyuCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtHonketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtChuketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnYoteiKakunin = New System.Windows.Forms.Button()
        Me.txtYsn_t_gak = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtYsn_r_gak = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtYsn_r_day = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtYsn_t_day = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.ParentAccountCheck = New MiteRio.Ctl_ColorCheck()
        Me.lblKaisyuTudo = New System.Windows.Forms.Label()
        Me.AllCollectorCodeBox = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ProxyRemarkBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblDaijinHjo = New System.Windows.Forms.Label()
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.ForeignPanel = New System.Windows.Forms.Panel()
        Me.ForeignNoRadio = New MiteRio.Ctl_ColorRadio()
        Me.radGaikoku_Yes = New MiteRio.Ctl_ColorRadio()
        Me.txtTukaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboMitPrnFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpecialBannerNameLabel5 = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpecialBannerNameLabel4 = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpecialBannerNameLabel3 = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.SpecialBannerNameLabel2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.txtFindTokskBnrCd5 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTokskBnrCd4 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTokskBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTokskBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindTokskBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblItiranHinBnr5 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr4 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr3 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr2 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkFindGakikokuSoto = New MiteRio.Ctl_ColorCheck()
        Me.chkFindGakikokuUti = New MiteRio.Ctl_ColorCheck()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtFindSimebi = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkFindSimeTudo = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSimeSyu = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSimeTuki = New MiteRio.Ctl_ColorCheck()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkFindTaxProcIkkatu = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcUti = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcSoto = New MiteRio.Ctl_ColorCheck()
        Me.txtFindSeqskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtFindAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label72 = New System.Windows.Forms.Label()
        Me.chkFindTaxProcNasi = New MiteRio.Ctl_ColorCheck()
        Me.ForeignReceiptPrintFlagCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblGaiJyuPrnFl_Title = New System.Windows.Forms.Label()
        Me.lblSeiqKakutei = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cboItiranNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.UsageTypeCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.pnlFurikae = New System.Windows.Forms.Panel()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.AutoDebitRequiredCheck = New MiteRio.Ctl_ColorCheck()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.AutoDebitAccountPanel = New System.Windows.Forms.Panel()
        Me.radJidoHikiKozaFl_KozaCd = New MiteRio.Ctl_ColorRadio()
        Me.radJidoHikiKozaFl_Toksk = New MiteRio.Ctl_ColorRadio()
        Me.AutoDebitAccountTypePanel = New System.Windows.Forms.Panel()
        Me.radJidoKozaSyu_Toza = New MiteRio.Ctl_ColorRadio()
        Me.radJidoKozaSyu_Futu = New MiteRio.Ctl_ColorRadio()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.txtJidoMeigi = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me._detailPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtFaxno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTelno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me._kanaTextBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.DistrictRemarkLabel = New System.Windows.Forms.Label()
        Me.txtUrl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtMail = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtEigTntCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.MaintenanceDateLabel = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtJoken = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._displayButton = New System.Windows.Forms.Button()
        Me.txtJidoKozaNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoSitenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoSitenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoBankNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoBankCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label84 = New System.Windows.Forms.Label()
        Me.txtIraininNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTitle_IraininNm = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.lblGaikoku_Title = New System.Windows.Forms.Label()
        Me.lblTukaCd_Title = New System.Windows.Forms.Label()
        Me.DetailAccountingPanel = New System.Windows.Forms.Panel()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.cboFindNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblCurrentName
        '
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Location = New System.Drawing.Point(0, 0)
        Me.lblCurrentName.Size = New System.Drawing.Size(1090, 24)
        Me.lblCurrentName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCurrentName.TabIndex = 0
        Me.lblCurrentName.AutoSize = False
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUrl
        '
        Me.btnUrl.Name = "btnUrl"
        Me.btnUrl.Location = New System.Drawing.Point(308, 311)
        Me.btnUrl.Size = New System.Drawing.Size(48, 21)
        Me.btnUrl.TabIndex = 30
        Me.btnUrl.Text = "開く"
        '
        'btnMail
        '
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Location = New System.Drawing.Point(308, 289)
        Me.btnMail.Size = New System.Drawing.Size(48, 21)
        Me.btnMail.TabIndex = 27
        Me.btnMail.Text = "送信"
        '
        'bgWorkerKousin
        '
        '
        'txtItiranKm
        '
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranKm.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranKm.TabIndex = 3
        '
        'txtBikou
        '
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Location = New System.Drawing.Point(96, 334)
        Me.txtBikou.Size = New System.Drawing.Size(260, 19)
        Me.txtBikou.TabIndex = 32
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 500)
        Me.pnlSetumei.Size = New System.Drawing.Size(1100, 44)
        Me.pnlSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlSetumei.TabIndex = 1
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        '
        'txtTokskBnrCd1
        '
        Me.txtTokskBnrCd1.Name = "txtTokskBnrCd1"
        Me.txtTokskBnrCd1.Location = New System.Drawing.Point(96, 48)
        Me.txtTokskBnrCd1.Size = New System.Drawing.Size(50, 19)
        Me.txtTokskBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtTokskBnrCd1.orgLabelRm = Me.SpecialBannerNameLabel1
        Me.txtTokskBnrCd1.TabIndex = 12
        '
        'SpecialBannerNameLabel1
        '
        Me.SpecialBannerNameLabel1.Name = "SpecialBannerNameLabel1"
        Me.SpecialBannerNameLabel1.Location = New System.Drawing.Point(148, 48)
        Me.SpecialBannerNameLabel1.Size = New System.Drawing.Size(180, 19)
        Me.SpecialBannerNameLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecialBannerNameLabel1.TabIndex = 13
        Me.SpecialBannerNameLabel1.AutoSize = False
        Me.SpecialBannerNameLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTokskSyubetu
        '
        Me.cboTokskSyubetu.Name = "cboTokskSyubetu"
        Me.cboTokskSyubetu.Location = New System.Drawing.Point(96, 158)
        Me.cboTokskSyubetu.Size = New System.Drawing.Size(130, 19)
        Me.cboTokskSyubetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTokskSyubetu.TabIndex = 23
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Location = New System.Drawing.Point(246, 26)
        Me.txtTokskKbn5.Size = New System.Drawing.Size(24, 19)
        Me.txtTokskKbn5.TabIndex = 10
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Location = New System.Drawing.Point(158, 26)
        Me.txtTokskKbn4.Size = New System.Drawing.Size(24, 19)
        Me.txtTokskKbn4.TabIndex = 8
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Location = New System.Drawing.Point(334, 4)
        Me.txtTokskKbn3.Size = New System.Drawing.Size(24, 19)
        Me.txtTokskKbn3.TabIndex = 6
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Location = New System.Drawing.Point(246, 4)
        Me.txtTokskKbn2.Size = New System.Drawing.Size(24, 19)
        Me.txtTokskKbn2.TabIndex = 4
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Location = New System.Drawing.Point(158, 4)
        Me.txtTokskKbn1.Size = New System.Drawing.Size(24, 19)
        Me.txtTokskKbn1.TabIndex = 2
        '
        'SequenceCodeBox
        '
        Me.SequenceCodeBox.Name = "SequenceCodeBox"
        Me.SequenceCodeBox.Location = New System.Drawing.Point(96, 26)
        Me.SequenceCodeBox.Size = New System.Drawing.Size(110, 19)
        Me.SequenceCodeBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.SequenceCodeBox.orgLabelRm = Me.SequenceNameLabel
        Me.SequenceCodeBox.TabIndex = 2
        '
        'SequenceNameLabel
        '
        Me.SequenceNameLabel.Name = "SequenceNameLabel"
        Me.SequenceNameLabel.Location = New System.Drawing.Point(208, 26)
        Me.SequenceNameLabel.Size = New System.Drawing.Size(150, 19)
        Me.SequenceNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SequenceNameLabel.TabIndex = 3
        Me.SequenceNameLabel.AutoSize = False
        Me.SequenceNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeiqSim
        '
        Me.lblSeiqSim.Name = "lblSeiqSim"
        Me.lblSeiqSim.Location = New System.Drawing.Point(4, 268)
        Me.lblSeiqSim.Size = New System.Drawing.Size(350, 19)
        Me.lblSeiqSim.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeiqSim.TabIndex = 34
        Me.lblSeiqSim.AutoSize = False
        Me.lblSeiqSim.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(1090, 28)
        Me.Panel2.TabIndex = 1
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.Label25)
        '
        'Label6
        '
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(4, 158)
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "住所"
        Me.Label6.AutoSize = False
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(4, 136)
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "郵便番号"
        Me.Label5.AutoSize = False
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(4, 92)
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "カナ"
        Me.Label4.AutoSize = False
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Name = "Label43"
        Me.Label43.Location = New System.Drawing.Point(4, 70)
        Me.Label43.Size = New System.Drawing.Size(90, 19)
        Me.Label43.TabIndex = 6
        Me.Label43.Text = "略名"
        Me.Label43.AutoSize = False
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(4, 268)
        Me.Label9.Size = New System.Drawing.Size(90, 19)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "FAX"
        Me.Label9.AutoSize = False
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(4, 246)
        Me.Label7.Size = New System.Drawing.Size(90, 19)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "電話番号"
        Me.Label7.AutoSize = False
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(4, 400)
        Me.Label14.Size = New System.Drawing.Size(90, 19)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "事業所"
        Me.Label14.AutoSize = False
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Name = "Label27"
        Me.Label27.Location = New System.Drawing.Point(4, 444)
        Me.Label27.Size = New System.Drawing.Size(90, 19)
        Me.Label27.TabIndex = 42
        Me.Label27.Text = "使用区分"
        Me.Label27.AutoSize = False
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(4, 334)
        Me.Label23.Size = New System.Drawing.Size(90, 19)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "備考"
        Me.Label23.AutoSize = False
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(4, 312)
        Me.Label22.Size = New System.Drawing.Size(90, 19)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "URL"
        Me.Label22.AutoSize = False
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(4, 290)
        Me.Label10.Size = New System.Drawing.Size(90, 19)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "メール"
        Me.Label10.AutoSize = False
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn5
        '
        Me.lblTokskKbn5.Name = "lblTokskKbn5"
        Me.lblTokskKbn5.Location = New System.Drawing.Point(184, 26)
        Me.lblTokskKbn5.Size = New System.Drawing.Size(60, 19)
        Me.lblTokskKbn5.TabIndex = 9
        Me.lblTokskKbn5.AutoSize = False
        Me.lblTokskKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn4
        '
        Me.lblTokskKbn4.Name = "lblTokskKbn4"
        Me.lblTokskKbn4.Location = New System.Drawing.Point(96, 26)
        Me.lblTokskKbn4.Size = New System.Drawing.Size(60, 19)
        Me.lblTokskKbn4.TabIndex = 7
        Me.lblTokskKbn4.AutoSize = False
        Me.lblTokskKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn3
        '
        Me.lblTokskKbn3.Name = "lblTokskKbn3"
        Me.lblTokskKbn3.Location = New System.Drawing.Point(272, 4)
        Me.lblTokskKbn3.Size = New System.Drawing.Size(60, 19)
        Me.lblTokskKbn3.TabIndex = 5
        Me.lblTokskKbn3.AutoSize = False
        Me.lblTokskKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn2
        '
        Me.lblTokskKbn2.Name = "lblTokskKbn2"
        Me.lblTokskKbn2.Location = New System.Drawing.Point(184, 4)
        Me.lblTokskKbn2.Size = New System.Drawing.Size(60, 19)
        Me.lblTokskKbn2.TabIndex = 3
        Me.lblTokskKbn2.AutoSize = False
        Me.lblTokskKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskKbn1
        '
        Me.lblTokskKbn1.Name = "lblTokskKbn1"
        Me.lblTokskKbn1.Location = New System.Drawing.Point(96, 4)
        Me.lblTokskKbn1.Size = New System.Drawing.Size(60, 19)
        Me.lblTokskKbn1.TabIndex = 1
        Me.lblTokskKbn1.AutoSize = False
        Me.lblTokskKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Name = "Label36"
        Me.Label36.Location = New System.Drawing.Point(4, 4)
        Me.Label36.Size = New System.Drawing.Size(90, 19)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "得意先区分"
        Me.Label36.AutoSize = False
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.Location = New System.Drawing.Point(4, 26)
        Me.Label8.Size = New System.Drawing.Size(90, 19)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "請求先"
        Me.Label8.AutoSize = False
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(4, 48)
        Me.Label28.Size = New System.Drawing.Size(90, 19)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "得意先分類"
        Me.Label28.AutoSize = False
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(4, 158)
        Me.Label12.Size = New System.Drawing.Size(90, 19)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "得意先種別"
        Me.Label12.AutoSize = False
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(4, 422)
        Me.Label11.Size = New System.Drawing.Size(90, 19)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "営業担当者"
        Me.Label11.AutoSize = False
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(4, 180)
        Me.Label13.Size = New System.Drawing.Size(90, 19)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "地区"
        Me.Label13.AutoSize = False
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Name = "Label42"
        Me.Label42.Location = New System.Drawing.Point(4, 48)
        Me.Label42.Size = New System.Drawing.Size(90, 19)
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "敬称"
        Me.Label42.AutoSize = False
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranNum
        '
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranNum.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranNum.TabIndex = 4
        '
        'txtItiranDate
        '
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDate.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranDate.TabIndex = 5
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranCombo.Size = New System.Drawing.Size(100, 19)
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.TabIndex = 7
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Location = New System.Drawing.Point(96, 4)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(130, 19)
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.TabIndex = 1
        '
        'cboGenkakeFl
        '
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboGenkakeFl.Location = New System.Drawing.Point(96, 70)
        Me.cboGenkakeFl.Size = New System.Drawing.Size(110, 19)
        Me.cboGenkakeFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkakeFl.TabIndex = 7
        '
        'TaxRoundingFlagCombo
        '
        Me.TaxRoundingFlagCombo.Name = "TaxRoundingFlagCombo"
        Me.TaxRoundingFlagCombo.Location = New System.Drawing.Point(96, 26)
        Me.TaxRoundingFlagCombo.Size = New System.Drawing.Size(110, 19)
        Me.TaxRoundingFlagCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TaxRoundingFlagCombo.TabIndex = 3
        '
        'AmountRoundingFlagCombo
        '
        Me.AmountRoundingFlagCombo.Name = "AmountRoundingFlagCombo"
        Me.AmountRoundingFlagCombo.Location = New System.Drawing.Point(96, 48)
        Me.AmountRoundingFlagCombo.Size = New System.Drawing.Size(110, 19)
        Me.AmountRoundingFlagCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AmountRoundingFlagCombo.TabIndex = 5
        '
        'cboTkaSyurui
        '
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.cboTkaSyurui.Location = New System.Drawing.Point(96, 224)
        Me.cboTkaSyurui.Size = New System.Drawing.Size(130, 19)
        Me.cboTkaSyurui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTkaSyurui.TabIndex = 30
        '
        'Label34
        '
        Me.Label34.Name = "Label34"
        Me.Label34.Location = New System.Drawing.Point(4, 4)
        Me.Label34.Size = New System.Drawing.Size(90, 19)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "税処理区分"
        Me.Label34.AutoSize = False
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoufu
        '
        Me.lblSoufu.Name = "lblSoufu"
        Me.lblSoufu.Location = New System.Drawing.Point(4, 378)
        Me.lblSoufu.Size = New System.Drawing.Size(90, 19)
        Me.lblSoufu.TabIndex = 45
        Me.lblSoufu.Text = "送付元"
        Me.lblSoufu.AutoSize = False
        Me.lblSoufu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Name = "Label38"
        Me.Label38.Location = New System.Drawing.Point(4, 70)
        Me.Label38.Size = New System.Drawing.Size(90, 19)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "現掛区分"
        Me.Label38.AutoSize = False
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Name = "Label39"
        Me.Label39.Location = New System.Drawing.Point(4, 26)
        Me.Label39.Size = New System.Drawing.Size(90, 19)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "税端数区分"
        Me.Label39.AutoSize = False
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSoufuCd
        '
        Me.txtSoufuCd.Name = "txtSoufuCd"
        Me.txtSoufuCd.Location = New System.Drawing.Point(96, 378)
        Me.txtSoufuCd.Size = New System.Drawing.Size(110, 19)
        Me.txtSoufuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Soufu
        Me.txtSoufuCd.orgLabelRm = Me.lblSoufuRm
        Me.txtSoufuCd.TabIndex = 46
        '
        'lblSoufuRm
        '
        Me.lblSoufuRm.Name = "lblSoufuRm"
        Me.lblSoufuRm.Location = New System.Drawing.Point(208, 378)
        Me.lblSoufuRm.Size = New System.Drawing.Size(140, 19)
        Me.lblSoufuRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoufuRm.TabIndex = 47
        Me.lblSoufuRm.AutoSize = False
        Me.lblSoufuRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Name = "Label40"
        Me.Label40.Location = New System.Drawing.Point(4, 48)
        Me.Label40.Size = New System.Drawing.Size(90, 19)
        Me.Label40.TabIndex = 4
        Me.Label40.Text = "金額端数区分"
        Me.Label40.AutoSize = False
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Name = "Label41"
        Me.Label41.Location = New System.Drawing.Point(4, 224)
        Me.Label41.Size = New System.Drawing.Size(90, 19)
        Me.Label41.TabIndex = 29
        Me.Label41.Text = "単価種類"
        Me.Label41.AutoSize = False
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(4, 246)
        Me.Label20.Size = New System.Drawing.Size(90, 19)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "単価掛率"
        Me.Label20.AutoSize = False
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTkaKakeRate
        '
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(96, 246)
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(50, 19)
        Me.txtTkaKakeRate.orgMinValue = 0D
        Me.txtTkaKakeRate.orgMaxValue = 255D
        Me.txtTkaKakeRate.TabIndex = 32
        '
        'lblUnsou
        '
        Me.lblUnsou.Name = "lblUnsou"
        Me.lblUnsou.Location = New System.Drawing.Point(4, 356)
        Me.lblUnsou.Size = New System.Drawing.Size(90, 19)
        Me.lblUnsou.TabIndex = 42
        Me.lblUnsou.Text = "運送会社"
        Me.lblUnsou.AutoSize = False
        Me.lblUnsou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTegataSite
        '
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.txtTegataSite.Location = New System.Drawing.Point(96, 114)
        Me.txtTegataSite.Size = New System.Drawing.Size(50, 19)
        Me.txtTegataSite.orgMinValue = 0D
        Me.txtTegataSite.orgMaxValue = 999D
        Me.txtTegataSite.TabIndex = 11
        '
        'Label44
        '
        Me.Label44.Name = "Label44"
        Me.Label44.Location = New System.Drawing.Point(148, 246)
        Me.Label44.Size = New System.Drawing.Size(20, 19)
        Me.Label44.TabIndex = 33
        Me.Label44.Text = "％"
        Me.Label44.AutoSize = False
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AuxiliaryVoucherLabel
        '
        Me.AuxiliaryVoucherLabel.Name = "AuxiliaryVoucherLabel"
        Me.AuxiliaryVoucherLabel.Location = New System.Drawing.Point(4, 4)
        Me.AuxiliaryVoucherLabel.Size = New System.Drawing.Size(90, 19)
        Me.AuxiliaryVoucherLabel.TabIndex = 0
        Me.AuxiliaryVoucherLabel.Text = "弥生補助"
        Me.AuxiliaryVoucherLabel.AutoSize = False
        Me.AuxiliaryVoucherLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountingRemarkBox
        '
        Me.AccountingRemarkBox.Name = "AccountingRemarkBox"
        Me.AccountingRemarkBox.Location = New System.Drawing.Point(96, 4)
        Me.AccountingRemarkBox.Size = New System.Drawing.Size(200, 19)
        Me.AccountingRemarkBox.TabIndex = 1
        '
        'DeliveryPrintFlagCombo
        '
        Me.DeliveryPrintFlagCombo.Name = "DeliveryPrintFlagCombo"
        Me.DeliveryPrintFlagCombo.Location = New System.Drawing.Point(96, 268)
        Me.DeliveryPrintFlagCombo.Size = New System.Drawing.Size(130, 19)
        Me.DeliveryPrintFlagCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeliveryPrintFlagCombo.TabIndex = 35
        '
        'Label65
        '
        Me.Label65.Name = "Label65"
        Me.Label65.Location = New System.Drawing.Point(4, 268)
        Me.Label65.Size = New System.Drawing.Size(90, 19)
        Me.Label65.TabIndex = 34
        Me.Label65.Text = "納品書種類"
        Me.Label65.AutoSize = False
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ClaimPrintFlagCombo
        '
        Me.ClaimPrintFlagCombo.Name = "ClaimPrintFlagCombo"
        Me.ClaimPrintFlagCombo.Location = New System.Drawing.Point(96, 290)
        Me.ClaimPrintFlagCombo.Size = New System.Drawing.Size(130, 19)
        Me.ClaimPrintFlagCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ClaimPrintFlagCombo.TabIndex = 37
        '
        'Label66
        '
        Me.Label66.Name = "Label66"
        Me.Label66.Location = New System.Drawing.Point(4, 290)
        Me.Label66.Size = New System.Drawing.Size(90, 19)
        Me.Label66.TabIndex = 36
        Me.Label66.Text = "請求書種類"
        Me.Label66.AutoSize = False
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.Name = "Label73"
        Me.Label73.Location = New System.Drawing.Point(4, 114)
        Me.Label73.Size = New System.Drawing.Size(90, 19)
        Me.Label73.TabIndex = 10
        Me.Label73.Text = "手形サイト"
        Me.Label73.AutoSize = False
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label71
        '
        Me.Label71.Name = "Label71"
        Me.Label71.Location = New System.Drawing.Point(4, 92)
        Me.Label71.Size = New System.Drawing.Size(90, 19)
        Me.Label71.TabIndex = 8
        Me.Label71.Text = "手数料負担"
        Me.Label71.AutoSize = False
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTesuuryoFl
        '
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(96, 92)
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(110, 19)
        Me.cboTesuuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTesuuryoFl.TabIndex = 9
        '
        'cboSimeYmd3
        '
        Me.cboSimeYmd3.Name = "cboSimeYmd3"
        Me.cboSimeYmd3.Location = New System.Drawing.Point(96, 180)
        Me.cboSimeYmd3.Size = New System.Drawing.Size(140, 19)
        Me.cboSimeYmd3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd3.TabIndex = 19
        '
        'cboSimeYmd2
        '
        Me.cboSimeYmd2.Name = "cboSimeYmd2"
        Me.cboSimeYmd2.Location = New System.Drawing.Point(96, 158)
        Me.cboSimeYmd2.Size = New System.Drawing.Size(140, 19)
        Me.cboSimeYmd2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd2.TabIndex = 16
        '
        'cboSimeYmd1
        '
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Location = New System.Drawing.Point(96, 136)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(140, 19)
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1.TabIndex = 13
        '
        'Label45
        '
        Me.Label45.Name = "Label45"
        Me.Label45.Location = New System.Drawing.Point(4, 70)
        Me.Label45.Size = New System.Drawing.Size(90, 19)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "締切"
        Me.Label45.AutoSize = False
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSime
        '
        Me.pnlSime.Name = "pnlSime"
        Me.pnlSime.Location = New System.Drawing.Point(96, 69)
        Me.pnlSime.Size = New System.Drawing.Size(240, 21)
        Me.pnlSime.TabIndex = 7
        Me.pnlSime.Controls.Add(Me.radSimeTuki)
        Me.pnlSime.Controls.Add(Me.radSimeSyu)
        Me.pnlSime.Controls.Add(Me.radSimeTudo)
        '
        'Label49
        '
        Me.Label49.Name = "Label49"
        Me.Label49.Location = New System.Drawing.Point(4, 136)
        Me.Label49.Size = New System.Drawing.Size(90, 19)
        Me.Label49.TabIndex = 12
        Me.Label49.Text = "締１"
        Me.Label49.AutoSize = False
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.Name = "Label50"
        Me.Label50.Location = New System.Drawing.Point(4, 158)
        Me.Label50.Size = New System.Drawing.Size(90, 19)
        Me.Label50.TabIndex = 15
        Me.Label50.Text = "締２"
        Me.Label50.AutoSize = False
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Name = "Label53"
        Me.Label53.Location = New System.Drawing.Point(4, 224)
        Me.Label53.Size = New System.Drawing.Size(90, 19)
        Me.Label53.TabIndex = 27
        Me.Label53.Text = "本決算"
        Me.Label53.AutoSize = False
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.Name = "Label51"
        Me.Label51.Location = New System.Drawing.Point(4, 180)
        Me.Label51.Size = New System.Drawing.Size(90, 19)
        Me.Label51.TabIndex = 18
        Me.Label51.Text = "締３"
        Me.Label51.AutoSize = False
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Name = "Label52"
        Me.Label52.Location = New System.Drawing.Point(4, 202)
        Me.Label52.Size = New System.Drawing.Size(90, 19)
        Me.Label52.TabIndex = 21
        Me.Label52.Text = "中間決算"
        Me.Label52.AutoSize = False
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Name = "Label21"
        '
        'Label16
        '
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(4, 48)
        Me.Label16.Size = New System.Drawing.Size(90, 19)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "更新回数"
        Me.Label16.AutoSize = False
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Name = "Label29"
        '
        'txtUnsouCd
        '
        Me.txtUnsouCd.Name = "txtUnsouCd"
        Me.txtUnsouCd.Location = New System.Drawing.Point(96, 356)
        Me.txtUnsouCd.Size = New System.Drawing.Size(110, 19)
        Me.txtUnsouCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Unsou
        Me.txtUnsouCd.orgLabelRm = Me.lblUnsouRm
        Me.txtUnsouCd.TabIndex = 43
        '
        'lblUnsouRm
        '
        Me.lblUnsouRm.Name = "lblUnsouRm"
        Me.lblUnsouRm.Location = New System.Drawing.Point(208, 356)
        Me.lblUnsouRm.Size = New System.Drawing.Size(140, 19)
        Me.lblUnsouRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnsouRm.TabIndex = 44
        Me.lblUnsouRm.AutoSize = False
        Me.lblUnsouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1140, 12)
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.Visible = False
        Me.Ani_ProgressRev1.TabIndex = 0
        '
        'txtKeisyoNm
        '
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.txtKeisyoNm.Location = New System.Drawing.Point(96, 48)
        Me.txtKeisyoNm.Size = New System.Drawing.Size(50, 19)
        Me.txtKeisyoNm.TabIndex = 4
        '
        'cboItiranJigyou
        '
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Location = New System.Drawing.Point(610, 4)
        Me.cboItiranJigyou.Size = New System.Drawing.Size(150, 19)
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranJigyou.TabIndex = 7
        '
        'BusinessCombo
        '
        Me.BusinessCombo.Name = "BusinessCombo"
        Me.BusinessCombo.Location = New System.Drawing.Point(96, 400)
        Me.BusinessCombo.Size = New System.Drawing.Size(150, 19)
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.TabIndex = 38
        '
        'AccountCodeBox
        '
        Me.AccountCodeBox.Name = "AccountCodeBox"
        Me.AccountCodeBox.Location = New System.Drawing.Point(96, 136)
        Me.AccountCodeBox.Size = New System.Drawing.Size(70, 19)
        Me.AccountCodeBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.AccountCodeBox.orgLabelRm = Me.AccountNameLabel
        Me.AccountCodeBox.TabIndex = 13
        '
        'AccountNameLabel
        '
        Me.AccountNameLabel.Name = "AccountNameLabel"
        Me.AccountNameLabel.Location = New System.Drawing.Point(168, 136)
        Me.AccountNameLabel.Size = New System.Drawing.Size(180, 19)
        Me.AccountNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AccountNameLabel.TabIndex = 14
        Me.AccountNameLabel.AutoSize = False
        Me.AccountNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Name = "Label33"
        Me.Label33.Location = New System.Drawing.Point(4, 136)
        Me.Label33.Size = New System.Drawing.Size(90, 19)
        Me.Label33.TabIndex = 12
        Me.Label33.Text = "取引口座"
        Me.Label33.AutoSize = False
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radSimeTuki
        '
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Location = New System.Drawing.Point(2, 1)
        Me.radSimeTuki.Size = New System.Drawing.Size(70, 19)
        Me.radSimeTuki.TabIndex = 0
        Me.radSimeTuki.Text = "月締め"
        '
        'radSimeSyu
        '
        Me.radSimeSyu.Name = "radSimeSyu"
        Me.radSimeSyu.Location = New System.Drawing.Point(74, 1)
        Me.radSimeSyu.Size = New System.Drawing.Size(70, 19)
        Me.radSimeSyu.TabIndex = 1
        Me.radSimeSyu.Text = "週締め"
        '
        'radSimeTudo
        '
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Location = New System.Drawing.Point(146, 1)
        Me.radSimeTudo.Size = New System.Drawing.Size(80, 19)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.Text = "都度請求"
        '
        'radSearchKm
        '
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Location = New System.Drawing.Point(464, 4)
        Me.radSearchKm.Size = New System.Drawing.Size(60, 19)
        Me.radSearchKm.TabIndex = 5
        Me.radSearchKm.Text = "カナ"
        '
        'radSearchCd
        '
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Location = New System.Drawing.Point(330, 4)
        Me.radSearchCd.Size = New System.Drawing.Size(70, 19)
        Me.radSearchCd.TabIndex = 3
        Me.radSearchCd.Text = "コード"
        '
        'radSearchNm
        '
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Location = New System.Drawing.Point(402, 4)
        Me.radSearchNm.Size = New System.Drawing.Size(60, 19)
        Me.radSearchNm.TabIndex = 4
        Me.radSearchNm.Text = "名称"
        '
        'Label32
        '
        Me.Label32.Name = "Label32"
        '
        'bgWorkerHyoji
        '
        '
        'cboKeisyoNm
        '
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboKeisyoNm.Location = New System.Drawing.Point(148, 48)
        Me.cboKeisyoNm.Size = New System.Drawing.Size(80, 19)
        Me.cboKeisyoNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboKeisyoNm.TabIndex = 5
        '
        'cboItiranKeisyoNm
        '
        Me.cboItiranKeisyoNm.Name = "cboItiranKeisyoNm"
        Me.cboItiranKeisyoNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranKeisyoNm.Size = New System.Drawing.Size(100, 19)
        Me.cboItiranKeisyoNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboItiranKeisyoNm.TabIndex = 8
        '
        'lblCnter
        '
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Location = New System.Drawing.Point(96, 48)
        Me.lblCnter.Size = New System.Drawing.Size(60, 19)
        Me.lblCnter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCnter.TabIndex = 5
        Me.lblCnter.AutoSize = False
        Me.lblCnter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboChuketM
        '
        Me.cboChuketM.Name = "cboChuketM"
        Me.cboChuketM.Location = New System.Drawing.Point(96, 202)
        Me.cboChuketM.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketM.Items.Add("")
        Me.cboChuketM.Items.Add("01")
        Me.cboChuketM.Items.Add("02")
        Me.cboChuketM.Items.Add("03")
        Me.cboChuketM.Items.Add("04")
        Me.cboChuketM.Items.Add("05")
        Me.cboChuketM.Items.Add("06")
        Me.cboChuketM.Items.Add("07")
        Me.cboChuketM.Items.Add("08")
        Me.cboChuketM.Items.Add("09")
        Me.cboChuketM.Items.Add("10")
        Me.cboChuketM.Items.Add("11")
        Me.cboChuketM.Items.Add("12")
        Me.cboChuketM.TabIndex = 22
        '
        'Label35
        '
        Me.Label35.Name = "Label35"
        Me.Label35.Location = New System.Drawing.Point(212, 202)
        Me.Label35.Size = New System.Drawing.Size(20, 19)
        Me.Label35.TabIndex = 25
        Me.Label35.Text = "日"
        Me.Label35.AutoSize = False
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Name = "Label37"
        Me.Label37.Location = New System.Drawing.Point(143, 202)
        Me.Label37.Size = New System.Drawing.Size(20, 19)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "月"
        Me.Label37.AutoSize = False
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboChuketD
        '
        Me.cboChuketD.Name = "cboChuketD"
        Me.cboChuketD.Location = New System.Drawing.Point(165, 202)
        Me.cboChuketD.Size = New System.Drawing.Size(45, 19)
        Me.cboChuketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketD.Items.Add("")
        Me.cboChuketD.Items.Add("01")
        Me.cboChuketD.Items.Add("02")
        Me.cboChuketD.Items.Add("03")
        Me.cboChuketD.Items.Add("04")
        Me.cboChuketD.Items.Add("05")
        Me.cboChuketD.Items.Add("06")
        Me.cboChuketD.Items.Add("07")
        Me.cboChuketD.Items.Add("08")
        Me.cboChuketD.Items.Add("09")
        Me.cboChuketD.Items.Add("10")
        Me.cboChuketD.Items.Add("11")
        Me.cboChuketD.Items.Add("12")
        Me.cboChuketD.Items.Add("13")
        Me.cboChuketD.Items.Add("14")
        Me.cboChuketD.Items.Add("15")
        Me.cboChuketD.Items.Add("16")
        Me.cboChuketD.Items.Add("17")
        Me.cboChuketD.Items.Add("18")
        Me.cboChuketD.Items.Add("19")
        Me.cboChuketD.Items.Add("20")
        Me.cboChuketD.Items.Add("21")
        Me.cboChuketD.Items.Add("22")
        Me.cboChuketD.Items.Add("23")
        Me.cboChuketD.Items.Add("24")
        Me.cboChuketD.Items.Add("25")
        Me.cboChuketD.Items.Add("26")
        Me.cboChuketD.Items.Add("27")
        Me.cboChuketD.Items.Add("99")
        Me.cboChuketD.TabIndex = 24
        '
        'cboHonketD
        '
        Me.cboHonketD.Name = "cboHonketD"
        Me.cboHonketD.Location = New System.Drawing.Point(165, 224)
        Me.cboHonketD.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketD.Items.Add("")
        Me.cboHonketD.Items.Add("01")
        Me.cboHonketD.Items.Add("02")
        Me.cboHonketD.Items.Add("03")
        Me.cboHonketD.Items.Add("04")
        Me.cboHonketD.Items.Add("05")
        Me.cboHonketD.Items.Add("06")
        Me.cboHonketD.Items.Add("07")
        Me.cboHonketD.Items.Add("08")
        Me.cboHonketD.Items.Add("09")
        Me.cboHonketD.Items.Add("10")
        Me.cboHonketD.Items.Add("11")
        Me.cboHonketD.Items.Add("12")
        Me.cboHonketD.Items.Add("13")
        Me.cboHonketD.Items.Add("14")
        Me.cboHonketD.Items.Add("15")
        Me.cboHonketD.Items.Add("16")
        Me.cboHonketD.Items.Add("17")
        Me.cboHonketD.Items.Add("18")
        Me.cboHonketD.Items.Add("19")
        Me.cboHonketD.Items.Add("20")
        Me.cboHonketD.Items.Add("21")
        Me.cboHonketD.Items.Add("22")
        Me.cboHonketD.Items.Add("23")
        Me.cboHonketD.Items.Add("24")
        Me.cboHonketD.Items.Add("25")
        Me.cboHonketD.Items.Add("26")
        Me.cboHonketD.Items.Add("27")
        Me.cboHonketD.Items.Add("99")
        Me.cboHonketD.TabIndex = 30
        '
        'Label77
        '
        Me.Label77.Name = "Label77"
        Me.Label77.Location = New System.Drawing.Point(212, 224)
        Me.Label77.Size = New System.Drawing.Size(20, 19)
        Me.Label77.TabIndex = 31
        Me.Label77.Text = "日"
        Me.Label77.AutoSize = False
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.Name = "Label78"
        Me.Label78.Location = New System.Drawing.Point(143, 224)
        Me.Label78.Size = New System.Drawing.Size(20, 19)
        Me.Label78.TabIndex = 29
        Me.Label78.Text = "月"
        Me.Label78.AutoSize = False
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHonketM
        '
        Me.cboHonketM.Name = "cboHonketM"
        Me.cboHonketM.Location = New System.Drawing.Point(96, 224)
        Me.cboHonketM.Size = New System.Drawing.Size(45, 19)
        Me.cboHonketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketM.Items.Add("")
        Me.cboHonketM.Items.Add("01")
        Me.cboHonketM.Items.Add("02")
        Me.cboHonketM.Items.Add("03")
        Me.cboHonketM.Items.Add("04")
        Me.cboHonketM.Items.Add("05")
        Me.cboHonketM.Items.Add("06")
        Me.cboHonketM.Items.Add("07")
        Me.cboHonketM.Items.Add("08")
        Me.cboHonketM.Items.Add("09")
        Me.cboHonketM.Items.Add("10")
        Me.cboHonketM.Items.Add("11")
        Me.cboHonketM.Items.Add("12")
        Me.cboHonketM.TabIndex = 28
        '
        'Label79
        '
        Me.Label79.Name = "Label79"
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranYayoiHjo.TabIndex = 10
        '
        'txtBugyoTorisk
        '
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(96, 26)
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(130, 19)
        Me.txtBugyoTorisk.TabIndex = 3
        '
        'lblBugyoTorisk
        '
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(4, 26)
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(90, 19)
        Me.lblBugyoTorisk.TabIndex = 2
        Me.lblBugyoTorisk.Text = "奉行取引先"
        Me.lblBugyoTorisk.AutoSize = False
        Me.lblBugyoTorisk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranBugyoTorisk
        '
        Me.txtItiranBugyoTorisk.Name = "txtItiranBugyoTorisk"
        Me.txtItiranBugyoTorisk.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranBugyoTorisk.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranBugyoTorisk.TabIndex = 11
        '
        'txtKaisyuCd1
        '
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(238, 136)
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1.TabIndex = 14
        '
        'Label80
        '
        Me.Label80.Name = "Label80"
        Me.Label80.Location = New System.Drawing.Point(4, 158)
        Me.Label80.Size = New System.Drawing.Size(90, 19)
        Me.Label80.TabIndex = 15
        Me.Label80.Text = "相殺仕入先"
        Me.Label80.AutoSize = False
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSousaiSirskCd
        '
        Me.txtSousaiSirskCd.Name = "txtSousaiSirskCd"
        Me.txtSousaiSirskCd.Location = New System.Drawing.Point(96, 158)
        Me.txtSousaiSirskCd.Size = New System.Drawing.Size(110, 19)
        Me.txtSousaiSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSousaiSirskCd.orgLabelRm = Me.lblSousaiSirskRm
        Me.txtSousaiSirskCd.TabIndex = 16
        '
        'lblSousaiSirskRm
        '
        Me.lblSousaiSirskRm.Name = "lblSousaiSirskRm"
        Me.lblSousaiSirskRm.Location = New System.Drawing.Point(208, 158)
        Me.lblSousaiSirskRm.Size = New System.Drawing.Size(140, 19)
        Me.lblSousaiSirskRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSousaiSirskRm.TabIndex = 17
        Me.lblSousaiSirskRm.AutoSize = False
        Me.lblSousaiSirskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKaisyuCd3
        '
        Me.txtKaisyuCd3.Name = "txtKaisyuCd3"
        Me.txtKaisyuCd3.Location = New System.Drawing.Point(238, 180)
        Me.txtKaisyuCd3.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd3.TabIndex = 20
        '
        'txtKaisyuCd2
        '
        Me.txtKaisyuCd2.Name = "txtKaisyuCd2"
        Me.txtKaisyuCd2.Location = New System.Drawing.Point(238, 158)
        Me.txtKaisyuCd2.Size = New System.Drawing.Size(60, 19)
        Me.txtKaisyuCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd2.TabIndex = 17
        '
        'Label47
        '
        Me.Label47.Name = "Label47"
        Me.Label47.Location = New System.Drawing.Point(238, 114)
        Me.Label47.Size = New System.Drawing.Size(70, 19)
        Me.Label47.TabIndex = 11
        Me.Label47.Text = "回収方法"
        Me.Label47.AutoSize = False
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Name = "Label46"
        Me.Label46.Location = New System.Drawing.Point(96, 114)
        Me.Label46.Size = New System.Drawing.Size(140, 19)
        Me.Label46.TabIndex = 10
        Me.Label46.Text = "締日/決算月日"
        Me.Label46.AutoSize = False
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.Name = "Label54"
        Me.Label54.Location = New System.Drawing.Point(208, 312)
        Me.Label54.Size = New System.Drawing.Size(50, 19)
        Me.Label54.TabIndex = 38
        Me.Label54.Text = "限度額"
        Me.Label54.AutoSize = False
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Name = "Label48"
        Me.Label48.Location = New System.Drawing.Point(208, 334)
        Me.Label48.Size = New System.Drawing.Size(50, 19)
        Me.Label48.TabIndex = 42
        Me.Label48.Text = "限度額"
        Me.Label48.AutoSize = False
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHonketKaisyuCd
        '
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(234, 224)
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(60, 19)
        Me.txtHonketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtHonketKaisyuCd.TabIndex = 32
        '
        'txtChuketKaisyuCd
        '
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(234, 202)
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(60, 19)
        Me.txtChuketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtChuketKaisyuCd.TabIndex = 26
        '
        'btnYoteiKakunin
        '
        Me.btnYoteiKakunin.Name = "btnYoteiKakunin"
        Me.btnYoteiKakunin.Location = New System.Drawing.Point(96, 245)
        Me.btnYoteiKakunin.Size = New System.Drawing.Size(110, 21)
        Me.btnYoteiKakunin.TabIndex = 33
        Me.btnYoteiKakunin.Text = "回収予定確認"
        '
        'txtYsn_t_gak
        '
        Me.txtYsn_t_gak.Name = "txtYsn_t_gak"
        Me.txtYsn_t_gak.Location = New System.Drawing.Point(260, 312)
        Me.txtYsn_t_gak.Size = New System.Drawing.Size(90, 19)
        Me.txtYsn_t_gak.orgMinValue = 0D
        Me.txtYsn_t_gak.orgMaxValue = 999999999D
        Me.txtYsn_t_gak.TabIndex = 39
        '
        'txtYsn_r_gak
        '
        Me.txtYsn_r_gak.Name = "txtYsn_r_gak"
        Me.txtYsn_r_gak.Location = New System.Drawing.Point(260, 334)
        Me.txtYsn_r_gak.Size = New System.Drawing.Size(90, 19)
        Me.txtYsn_r_gak.orgMinValue = 0D
        Me.txtYsn_r_gak.orgMaxValue = 999999999D
        Me.txtYsn_r_gak.TabIndex = 43
        '
        'Label31
        '
        Me.Label31.Name = "Label31"
        Me.Label31.Location = New System.Drawing.Point(4, 202)
        Me.Label31.Size = New System.Drawing.Size(90, 19)
        Me.Label31.TabIndex = 27
        Me.Label31.Text = "先方担当者"
        Me.Label31.AutoSize = False
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.Name = "Label56"
        Me.Label56.Location = New System.Drawing.Point(4, 312)
        Me.Label56.Size = New System.Drawing.Size(100, 19)
        Me.Label56.TabIndex = 36
        Me.Label56.Text = "与信常備終了日"
        Me.Label56.AutoSize = False
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.Name = "Label55"
        Me.Label55.Location = New System.Drawing.Point(4, 334)
        Me.Label55.Size = New System.Drawing.Size(100, 19)
        Me.Label55.TabIndex = 40
        Me.Label55.Text = "与信臨時終了日"
        Me.Label55.AutoSize = False
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYsn_r_day
        '
        Me.txtYsn_r_day.Name = "txtYsn_r_day"
        Me.txtYsn_r_day.Location = New System.Drawing.Point(106, 334)
        Me.txtYsn_r_day.Size = New System.Drawing.Size(100, 19)
        Me.txtYsn_r_day.SideButtons.Add(Me.DropDownButton8)
        Me.txtYsn_r_day.TabIndex = 41
        '
        'txtYsn_t_day
        '
        Me.txtYsn_t_day.Name = "txtYsn_t_day"
        Me.txtYsn_t_day.Location = New System.Drawing.Point(106, 312)
        Me.txtYsn_t_day.Size = New System.Drawing.Size(100, 19)
        Me.txtYsn_t_day.SideButtons.Add(Me.DropDownButton7)
        Me.txtYsn_t_day.TabIndex = 37
        '
        'txtItiranYmd
        '
        Me.txtItiranYmd.Name = "txtItiranYmd"
        Me.txtItiranYmd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranYmd.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranYmd.TabIndex = 6
        '
        'GcShortcut1
        '
        '
        'Label57
        '
        Me.Label57.Name = "Label57"
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'Label58
        '
        Me.Label58.Name = "Label58"
        '
        'ParentAccountCheck
        '
        Me.ParentAccountCheck.Name = "ParentAccountCheck"
        Me.ParentAccountCheck.Location = New System.Drawing.Point(96, 4)
        Me.ParentAccountCheck.Size = New System.Drawing.Size(160, 19)
        Me.ParentAccountCheck.TabIndex = 0
        Me.ParentAccountCheck.Text = "請求先として使用"
        '
        'lblKaisyuTudo
        '
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(4, 92)
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(90, 19)
        Me.lblKaisyuTudo.TabIndex = 8
        Me.lblKaisyuTudo.Text = "回収方法"
        Me.lblKaisyuTudo.AutoSize = False
        Me.lblKaisyuTudo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AllCollectorCodeBox
        '
        Me.AllCollectorCodeBox.Name = "AllCollectorCodeBox"
        Me.AllCollectorCodeBox.Location = New System.Drawing.Point(96, 92)
        Me.AllCollectorCodeBox.Size = New System.Drawing.Size(60, 19)
        Me.AllCollectorCodeBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.AllCollectorCodeBox.TabIndex = 9
        '
        'ProxyRemarkBox
        '
        Me.ProxyRemarkBox.Name = "ProxyRemarkBox"
        Me.ProxyRemarkBox.Location = New System.Drawing.Point(96, 48)
        Me.ProxyRemarkBox.Size = New System.Drawing.Size(50, 19)
        Me.ProxyRemarkBox.TabIndex = 5
        '
        'lblDaijinHjo
        '
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Location = New System.Drawing.Point(4, 48)
        Me.lblDaijinHjo.Size = New System.Drawing.Size(90, 19)
        Me.lblDaijinHjo.TabIndex = 4
        Me.lblDaijinHjo.Text = "大蔵大臣補助"
        Me.lblDaijinHjo.AutoSize = False
        Me.lblDaijinHjo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranDaijinHjo.TabIndex = 12
        '
        'txtAdr3
        '
        Me.txtAdr3.Name = "txtAdr3"
        Me.txtAdr3.Location = New System.Drawing.Point(96, 202)
        Me.txtAdr3.Size = New System.Drawing.Size(260, 19)
        Me.txtAdr3.TabIndex = 19
        '
        'txtAdr4
        '
        Me.txtAdr4.Name = "txtAdr4"
        Me.txtAdr4.Location = New System.Drawing.Point(96, 224)
        Me.txtAdr4.Size = New System.Drawing.Size(260, 19)
        Me.txtAdr4.TabIndex = 20
        '
        'ForeignPanel
        '
        Me.ForeignPanel.Name = "ForeignPanel"
        Me.ForeignPanel.Location = New System.Drawing.Point(96, 113)
        Me.ForeignPanel.Size = New System.Drawing.Size(120, 21)
        Me.ForeignPanel.TabIndex = 11
        Me.ForeignPanel.Controls.Add(Me.ForeignNoRadio)
        Me.ForeignPanel.Controls.Add(Me.radGaikoku_Yes)
        '
        'ForeignNoRadio
        '
        Me.ForeignNoRadio.Name = "ForeignNoRadio"
        Me.ForeignNoRadio.Location = New System.Drawing.Point(2, 1)
        Me.ForeignNoRadio.Size = New System.Drawing.Size(55, 19)
        Me.ForeignNoRadio.TabIndex = 0
        Me.ForeignNoRadio.Text = "国内"
        '
        'radGaikoku_Yes
        '
        Me.radGaikoku_Yes.Name = "radGaikoku_Yes"
        Me.radGaikoku_Yes.Location = New System.Drawing.Point(59, 1)
        Me.radGaikoku_Yes.Size = New System.Drawing.Size(55, 19)
        Me.radGaikoku_Yes.TabIndex = 1
        Me.radGaikoku_Yes.Text = "海外"
        '
        'txtTukaCd
        '
        Me.txtTukaCd.Name = "txtTukaCd"
        Me.txtTukaCd.Location = New System.Drawing.Point(260, 114)
        Me.txtTukaCd.Size = New System.Drawing.Size(40, 19)
        Me.txtTukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tuka
        Me.txtTukaCd.TabIndex = 13
        '
        'Label60
        '
        Me.Label60.Name = "Label60"
        '
        'txtGotantou
        '
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Location = New System.Drawing.Point(96, 202)
        Me.txtGotantou.Size = New System.Drawing.Size(250, 19)
        Me.txtGotantou.TabIndex = 28
        '
        'cboMitPrnFl
        '
        Me.cboMitPrnFl.Name = "cboMitPrnFl"
        Me.cboMitPrnFl.Location = New System.Drawing.Point(96, 312)
        Me.cboMitPrnFl.Size = New System.Drawing.Size(130, 19)
        Me.cboMitPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMitPrnFl.TabIndex = 39
        '
        'Label61
        '
        Me.Label61.Name = "Label61"
        Me.Label61.Location = New System.Drawing.Point(4, 312)
        Me.Label61.Size = New System.Drawing.Size(90, 19)
        Me.Label61.TabIndex = 38
        Me.Label61.Text = "見積書種類"
        Me.Label61.AutoSize = False
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnrCd5
        '
        Me.txtTokskBnrCd5.Name = "txtTokskBnrCd5"
        Me.txtTokskBnrCd5.Location = New System.Drawing.Point(96, 136)
        Me.txtTokskBnrCd5.Size = New System.Drawing.Size(50, 19)
        Me.txtTokskBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr5
        Me.txtTokskBnrCd5.orgLabelRm = Me.SpecialBannerNameLabel5
        Me.txtTokskBnrCd5.TabIndex = 20
        '
        'SpecialBannerNameLabel5
        '
        Me.SpecialBannerNameLabel5.Name = "SpecialBannerNameLabel5"
        Me.SpecialBannerNameLabel5.Location = New System.Drawing.Point(148, 136)
        Me.SpecialBannerNameLabel5.Size = New System.Drawing.Size(180, 19)
        Me.SpecialBannerNameLabel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecialBannerNameLabel5.TabIndex = 21
        Me.SpecialBannerNameLabel5.AutoSize = False
        Me.SpecialBannerNameLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnrCd4
        '
        Me.txtTokskBnrCd4.Name = "txtTokskBnrCd4"
        Me.txtTokskBnrCd4.Location = New System.Drawing.Point(96, 114)
        Me.txtTokskBnrCd4.Size = New System.Drawing.Size(50, 19)
        Me.txtTokskBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr4
        Me.txtTokskBnrCd4.orgLabelRm = Me.SpecialBannerNameLabel4
        Me.txtTokskBnrCd4.TabIndex = 18
        '
        'SpecialBannerNameLabel4
        '
        Me.SpecialBannerNameLabel4.Name = "SpecialBannerNameLabel4"
        Me.SpecialBannerNameLabel4.Location = New System.Drawing.Point(148, 114)
        Me.SpecialBannerNameLabel4.Size = New System.Drawing.Size(180, 19)
        Me.SpecialBannerNameLabel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecialBannerNameLabel4.TabIndex = 19
        Me.SpecialBannerNameLabel4.AutoSize = False
        Me.SpecialBannerNameLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnrCd3
        '
        Me.txtTokskBnrCd3.Name = "txtTokskBnrCd3"
        Me.txtTokskBnrCd3.Location = New System.Drawing.Point(96, 92)
        Me.txtTokskBnrCd3.Size = New System.Drawing.Size(50, 19)
        Me.txtTokskBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr3
        Me.txtTokskBnrCd3.orgLabelRm = Me.SpecialBannerNameLabel3
        Me.txtTokskBnrCd3.TabIndex = 16
        '
        'SpecialBannerNameLabel3
        '
        Me.SpecialBannerNameLabel3.Name = "SpecialBannerNameLabel3"
        Me.SpecialBannerNameLabel3.Location = New System.Drawing.Point(148, 92)
        Me.SpecialBannerNameLabel3.Size = New System.Drawing.Size(180, 19)
        Me.SpecialBannerNameLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecialBannerNameLabel3.TabIndex = 17
        Me.SpecialBannerNameLabel3.AutoSize = False
        Me.SpecialBannerNameLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskBnrCd2
        '
        Me.txtTokskBnrCd2.Name = "txtTokskBnrCd2"
        Me.txtTokskBnrCd2.Location = New System.Drawing.Point(96, 70)
        Me.txtTokskBnrCd2.Size = New System.Drawing.Size(50, 19)
        Me.txtTokskBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr2
        Me.txtTokskBnrCd2.orgLabelRm = Me.SpecialBannerNameLabel2
        Me.txtTokskBnrCd2.TabIndex = 14
        '
        'SpecialBannerNameLabel2
        '
        Me.SpecialBannerNameLabel2.Name = "SpecialBannerNameLabel2"
        Me.SpecialBannerNameLabel2.Location = New System.Drawing.Point(148, 70)
        Me.SpecialBannerNameLabel2.Size = New System.Drawing.Size(180, 19)
        Me.SpecialBannerNameLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SpecialBannerNameLabel2.TabIndex = 15
        Me.SpecialBannerNameLabel2.AutoSize = False
        Me.SpecialBannerNameLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Location = New System.Drawing.Point(0, 164)
        Me.Panel3.Size = New System.Drawing.Size(1090, 24)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.TabIndex = 1
        Me.Panel3.Controls.Add(Me.lblCurrentName)
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Size = New System.Drawing.Size(1090, 164)
        Me.pnlItiranJoken.TabIndex = 0
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranJoken.Controls.Add(Me._displayButton)
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Location = New System.Drawing.Point(4, 30)
        Me.btnJokenSyosai.Size = New System.Drawing.Size(80, 21)
        Me.btnJokenSyosai.TabIndex = 9
        Me.btnJokenSyosai.Text = "詳細条件"
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Location = New System.Drawing.Point(90, 28)
        Me.grpJokenSyosai.Size = New System.Drawing.Size(1000, 132)
        Me.grpJokenSyosai.TabIndex = 10
        Me.grpJokenSyosai.Text = "詳細条件"
        Me.grpJokenSyosai.Controls.Add(Me.Label26)
        Me.grpJokenSyosai.Controls.Add(Me.Panel1)
        Me.grpJokenSyosai.Controls.Add(Me.Label68)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.Label67)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSimebi)
        Me.grpJokenSyosai.Controls.Add(Me.Label69)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.Label62)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSeqskCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label70)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.Label72)
        Me.grpJokenSyosai.Controls.Add(Me.Label15)
        Me.grpJokenSyosai.Controls.Add(Me.cboFindNyukinGrpKbn)
        Me.grpJokenSyosai.Controls.Add(Me.Label63)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTikuCd)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr1)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd1)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr2)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd2)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr3)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd3)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr4)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd4)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr5)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd5)
        '
        'txtFindTokskBnrCd5
        '
        Me.txtFindTokskBnrCd5.Name = "txtFindTokskBnrCd5"
        Me.txtFindTokskBnrCd5.Location = New System.Drawing.Point(254, 106)
        Me.txtFindTokskBnrCd5.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTokskBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr5
        Me.txtFindTokskBnrCd5.TabIndex = 26
        '
        'txtFindTikuCd
        '
        Me.txtFindTikuCd.Name = "txtFindTikuCd"
        Me.txtFindTikuCd.Location = New System.Drawing.Point(98, 84)
        Me.txtFindTikuCd.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtFindTikuCd.TabIndex = 16
        '
        'txtFindTokskBnrCd4
        '
        Me.txtFindTokskBnrCd4.Name = "txtFindTokskBnrCd4"
        Me.txtFindTokskBnrCd4.Location = New System.Drawing.Point(98, 106)
        Me.txtFindTokskBnrCd4.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTokskBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr4
        Me.txtFindTokskBnrCd4.TabIndex = 24
        '
        'txtFindTokskBnrCd3
        '
        Me.txtFindTokskBnrCd3.Name = "txtFindTokskBnrCd3"
        Me.txtFindTokskBnrCd3.Location = New System.Drawing.Point(566, 84)
        Me.txtFindTokskBnrCd3.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTokskBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr3
        Me.txtFindTokskBnrCd3.TabIndex = 22
        '
        'txtFindTokskBnrCd2
        '
        Me.txtFindTokskBnrCd2.Name = "txtFindTokskBnrCd2"
        Me.txtFindTokskBnrCd2.Location = New System.Drawing.Point(410, 84)
        Me.txtFindTokskBnrCd2.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTokskBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr2
        Me.txtFindTokskBnrCd2.TabIndex = 20
        '
        'txtFindTokskBnrCd1
        '
        Me.txtFindTokskBnrCd1.Name = "txtFindTokskBnrCd1"
        Me.txtFindTokskBnrCd1.Location = New System.Drawing.Point(254, 84)
        Me.txtFindTokskBnrCd1.Size = New System.Drawing.Size(50, 19)
        Me.txtFindTokskBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr1
        Me.txtFindTokskBnrCd1.TabIndex = 18
        '
        'lblItiranHinBnr5
        '
        Me.lblItiranHinBnr5.Name = "lblItiranHinBnr5"
        Me.lblItiranHinBnr5.Location = New System.Drawing.Point(162, 106)
        Me.lblItiranHinBnr5.Size = New System.Drawing.Size(90, 19)
        Me.lblItiranHinBnr5.TabIndex = 25
        Me.lblItiranHinBnr5.Text = "得意先分類5"
        Me.lblItiranHinBnr5.AutoSize = False
        Me.lblItiranHinBnr5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.Name = "Label63"
        Me.Label63.Location = New System.Drawing.Point(6, 84)
        Me.Label63.Size = New System.Drawing.Size(90, 19)
        Me.Label63.TabIndex = 15
        Me.Label63.Text = "地区"
        Me.Label63.AutoSize = False
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr4
        '
        Me.lblItiranHinBnr4.Name = "lblItiranHinBnr4"
        Me.lblItiranHinBnr4.Location = New System.Drawing.Point(6, 106)
        Me.lblItiranHinBnr4.Size = New System.Drawing.Size(90, 19)
        Me.lblItiranHinBnr4.TabIndex = 23
        Me.lblItiranHinBnr4.Text = "得意先分類4"
        Me.lblItiranHinBnr4.AutoSize = False
        Me.lblItiranHinBnr4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr3
        '
        Me.lblItiranHinBnr3.Name = "lblItiranHinBnr3"
        Me.lblItiranHinBnr3.Location = New System.Drawing.Point(474, 84)
        Me.lblItiranHinBnr3.Size = New System.Drawing.Size(90, 19)
        Me.lblItiranHinBnr3.TabIndex = 21
        Me.lblItiranHinBnr3.Text = "得意先分類3"
        Me.lblItiranHinBnr3.AutoSize = False
        Me.lblItiranHinBnr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr2
        '
        Me.lblItiranHinBnr2.Name = "lblItiranHinBnr2"
        Me.lblItiranHinBnr2.Location = New System.Drawing.Point(318, 84)
        Me.lblItiranHinBnr2.Size = New System.Drawing.Size(90, 19)
        Me.lblItiranHinBnr2.TabIndex = 19
        Me.lblItiranHinBnr2.Text = "得意先分類2"
        Me.lblItiranHinBnr2.AutoSize = False
        Me.lblItiranHinBnr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr1
        '
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(162, 84)
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(90, 19)
        Me.lblItiranHinBnr1.TabIndex = 17
        Me.lblItiranHinBnr1.Text = "得意先分類1"
        Me.lblItiranHinBnr1.AutoSize = False
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Location = New System.Drawing.Point(98, 17)
        Me.Panel1.Size = New System.Drawing.Size(130, 21)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Controls.Add(Me.chkFindGakikokuUti)
        Me.Panel1.Controls.Add(Me.chkFindGakikokuSoto)
        '
        'chkFindGakikokuSoto
        '
        Me.chkFindGakikokuSoto.Name = "chkFindGakikokuSoto"
        Me.chkFindGakikokuSoto.Location = New System.Drawing.Point(64, 1)
        Me.chkFindGakikokuSoto.Size = New System.Drawing.Size(60, 19)
        Me.chkFindGakikokuSoto.TabIndex = 1
        Me.chkFindGakikokuSoto.Text = "海外"
        '
        'chkFindGakikokuUti
        '
        Me.chkFindGakikokuUti.Name = "chkFindGakikokuUti"
        Me.chkFindGakikokuUti.Location = New System.Drawing.Point(2, 1)
        Me.chkFindGakikokuUti.Size = New System.Drawing.Size(60, 19)
        Me.chkFindGakikokuUti.TabIndex = 0
        Me.chkFindGakikokuUti.Text = "国内"
        '
        'Label26
        '
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New System.Drawing.Point(6, 18)
        Me.Label26.Size = New System.Drawing.Size(90, 19)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "国内/海外"
        Me.Label26.AutoSize = False
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.Name = "Label67"
        Me.Label67.Location = New System.Drawing.Point(578, 18)
        Me.Label67.Size = New System.Drawing.Size(50, 19)
        Me.Label67.TabIndex = 4
        Me.Label67.Text = "締日"
        Me.Label67.AutoSize = False
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFindSimebi
        '
        Me.txtFindSimebi.Name = "txtFindSimebi"
        Me.txtFindSimebi.Location = New System.Drawing.Point(630, 18)
        Me.txtFindSimebi.Size = New System.Drawing.Size(40, 19)
        Me.txtFindSimebi.TabIndex = 5
        '
        'Panel4
        '
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Location = New System.Drawing.Point(334, 17)
        Me.Panel4.Size = New System.Drawing.Size(230, 21)
        Me.Panel4.TabIndex = 3
        Me.Panel4.Controls.Add(Me.chkFindSimeTuki)
        Me.Panel4.Controls.Add(Me.chkFindSimeSyu)
        Me.Panel4.Controls.Add(Me.chkFindSimeTudo)
        '
        'chkFindSimeTudo
        '
        Me.chkFindSimeTudo.Name = "chkFindSimeTudo"
        Me.chkFindSimeTudo.Location = New System.Drawing.Point(146, 1)
        Me.chkFindSimeTudo.Size = New System.Drawing.Size(80, 19)
        Me.chkFindSimeTudo.TabIndex = 2
        Me.chkFindSimeTudo.Text = "都度請求"
        '
        'chkFindSimeSyu
        '
        Me.chkFindSimeSyu.Name = "chkFindSimeSyu"
        Me.chkFindSimeSyu.Location = New System.Drawing.Point(74, 1)
        Me.chkFindSimeSyu.Size = New System.Drawing.Size(70, 19)
        Me.chkFindSimeSyu.TabIndex = 1
        Me.chkFindSimeSyu.Text = "週締め"
        '
        'chkFindSimeTuki
        '
        Me.chkFindSimeTuki.Name = "chkFindSimeTuki"
        Me.chkFindSimeTuki.Location = New System.Drawing.Point(2, 1)
        Me.chkFindSimeTuki.Size = New System.Drawing.Size(70, 19)
        Me.chkFindSimeTuki.TabIndex = 0
        Me.chkFindSimeTuki.Text = "月締め"
        '
        'Label69
        '
        Me.Label69.Name = "Label69"
        Me.Label69.Location = New System.Drawing.Point(6, 40)
        Me.Label69.Size = New System.Drawing.Size(90, 19)
        Me.Label69.TabIndex = 6
        Me.Label69.Text = "税処理区分"
        Me.Label69.AutoSize = False
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.Name = "Label68"
        Me.Label68.Location = New System.Drawing.Point(242, 18)
        Me.Label68.Size = New System.Drawing.Size(90, 19)
        Me.Label68.TabIndex = 2
        Me.Label68.Text = "締切形式"
        Me.Label68.AutoSize = False
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Location = New System.Drawing.Point(98, 39)
        Me.Panel5.Size = New System.Drawing.Size(390, 21)
        Me.Panel5.TabIndex = 7
        Me.Panel5.Controls.Add(Me.chkFindTaxProcIkkatu)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcSoto)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcUti)
        Me.Panel5.Controls.Add(Me.chkFindTaxProcNasi)
        '
        'chkFindTaxProcIkkatu
        '
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(2, 1)
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(95, 19)
        Me.chkFindTaxProcIkkatu.TabIndex = 0
        Me.chkFindTaxProcIkkatu.Text = "請求時外税"
        '
        'chkFindTaxProcUti
        '
        Me.chkFindTaxProcUti.Name = "chkFindTaxProcUti"
        Me.chkFindTaxProcUti.Location = New System.Drawing.Point(196, 1)
        Me.chkFindTaxProcUti.Size = New System.Drawing.Size(95, 19)
        Me.chkFindTaxProcUti.TabIndex = 2
        Me.chkFindTaxProcUti.Text = "伝票毎内税"
        '
        'chkFindTaxProcSoto
        '
        Me.chkFindTaxProcSoto.Name = "chkFindTaxProcSoto"
        Me.chkFindTaxProcSoto.Location = New System.Drawing.Point(99, 1)
        Me.chkFindTaxProcSoto.Size = New System.Drawing.Size(95, 19)
        Me.chkFindTaxProcSoto.TabIndex = 1
        Me.chkFindTaxProcSoto.Text = "伝票毎外税"
        '
        'txtFindSeqskCd
        '
        Me.txtFindSeqskCd.Name = "txtFindSeqskCd"
        Me.txtFindSeqskCd.Location = New System.Drawing.Point(98, 62)
        Me.txtFindSeqskCd.Size = New System.Drawing.Size(110, 19)
        Me.txtFindSeqskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtFindSeqskCd.TabIndex = 9
        '
        'Label70
        '
        Me.Label70.Name = "Label70"
        Me.Label70.Location = New System.Drawing.Point(222, 62)
        Me.Label70.Size = New System.Drawing.Size(50, 19)
        Me.Label70.TabIndex = 10
        Me.Label70.Text = "住所"
        Me.Label70.AutoSize = False
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Name = "Label62"
        Me.Label62.Location = New System.Drawing.Point(6, 62)
        Me.Label62.Size = New System.Drawing.Size(90, 19)
        Me.Label62.TabIndex = 8
        Me.Label62.Text = "請求先"
        Me.Label62.AutoSize = False
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFindAdr
        '
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.txtFindAdr.Location = New System.Drawing.Point(274, 62)
        Me.txtFindAdr.Size = New System.Drawing.Size(200, 19)
        Me.txtFindAdr.TabIndex = 11
        '
        'Label72
        '
        Me.Label72.Name = "Label72"
        Me.Label72.Location = New System.Drawing.Point(476, 62)
        Me.Label72.Size = New System.Drawing.Size(50, 19)
        Me.Label72.TabIndex = 12
        Me.Label72.Text = "を含む"
        Me.Label72.AutoSize = False
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFindTaxProcNasi
        '
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(293, 1)
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(95, 19)
        Me.chkFindTaxProcNasi.TabIndex = 3
        Me.chkFindTaxProcNasi.Text = "税計算なし"
        '
        'ForeignReceiptPrintFlagCombo
        '
        Me.ForeignReceiptPrintFlagCombo.Name = "ForeignReceiptPrintFlagCombo"
        Me.ForeignReceiptPrintFlagCombo.Location = New System.Drawing.Point(96, 334)
        Me.ForeignReceiptPrintFlagCombo.Size = New System.Drawing.Size(160, 19)
        Me.ForeignReceiptPrintFlagCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForeignReceiptPrintFlagCombo.TabIndex = 41
        '
        'lblGaiJyuPrnFl_Title
        '
        Me.lblGaiJyuPrnFl_Title.Name = "lblGaiJyuPrnFl_Title"
        Me.lblGaiJyuPrnFl_Title.Location = New System.Drawing.Point(4, 334)
        Me.lblGaiJyuPrnFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGaiJyuPrnFl_Title.TabIndex = 40
        Me.lblGaiJyuPrnFl_Title.Text = "海外文書(受注)"
        Me.lblGaiJyuPrnFl_Title.AutoSize = False
        Me.lblGaiJyuPrnFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeiqKakutei
        '
        Me.lblSeiqKakutei.Name = "lblSeiqKakutei"
        Me.lblSeiqKakutei.Location = New System.Drawing.Point(4, 290)
        Me.lblSeiqKakutei.Size = New System.Drawing.Size(350, 19)
        Me.lblSeiqKakutei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeiqKakutei.TabIndex = 35
        Me.lblSeiqKakutei.AutoSize = False
        Me.lblSeiqKakutei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Location = New System.Drawing.Point(4, 4)
        Me.Panel6.Size = New System.Drawing.Size(360, 468)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.TabIndex = 0
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.txtNm1)
        Me.Panel6.Controls.Add(Me.txtNm2)
        Me.Panel6.Controls.Add(Me.Label42)
        Me.Panel6.Controls.Add(Me.txtKeisyoNm)
        Me.Panel6.Controls.Add(Me.cboKeisyoNm)
        Me.Panel6.Controls.Add(Me.Label43)
        Me.Panel6.Controls.Add(Me.txtRm)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me._kanaTextBox)
        Me.Panel6.Controls.Add(Me.lblGaikoku_Title)
        Me.Panel6.Controls.Add(Me.ForeignPanel)
        Me.Panel6.Controls.Add(Me.lblTukaCd_Title)
        Me.Panel6.Controls.Add(Me.txtTukaCd)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.txtPostNo)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.txtAdr1)
        Me.Panel6.Controls.Add(Me.txtAdr2)
        Me.Panel6.Controls.Add(Me.txtAdr3)
        Me.Panel6.Controls.Add(Me.txtAdr4)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.txtTelno)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Controls.Add(Me.txtFaxno)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Controls.Add(Me.txtMail)
        Me.Panel6.Controls.Add(Me.btnMail)
        Me.Panel6.Controls.Add(Me.Label22)
        Me.Panel6.Controls.Add(Me.txtUrl)
        Me.Panel6.Controls.Add(Me.btnUrl)
        Me.Panel6.Controls.Add(Me.Label23)
        Me.Panel6.Controls.Add(Me.txtBikou)
        Me.Panel6.Controls.Add(Me.Label76)
        Me.Panel6.Controls.Add(Me.txtBikou2)
        Me.Panel6.Controls.Add(Me.Label81)
        Me.Panel6.Controls.Add(Me.txtBikou3)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.BusinessCombo)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.txtEigTntCd)
        Me.Panel6.Controls.Add(Me.lblTanRm)
        Me.Panel6.Controls.Add(Me.Label27)
        Me.Panel6.Controls.Add(Me.UsageTypeCombo)
        '
        'cboNyukinGrpKbn
        '
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(96, 48)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(130, 19)
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboNyukinGrpKbn.TabIndex = 5
        '
        'Label75
        '
        Me.Label75.Name = "Label75"
        Me.Label75.Location = New System.Drawing.Point(4, 48)
        Me.Label75.Size = New System.Drawing.Size(90, 19)
        Me.Label75.TabIndex = 4
        Me.Label75.Text = "入金グループ"
        Me.Label75.AutoSize = False
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Location = New System.Drawing.Point(732, 4)
        Me.Panel8.Size = New System.Drawing.Size(360, 358)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.TabIndex = 6
        Me.Panel8.Controls.Add(Me.ParentAccountCheck)
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Controls.Add(Me.SequenceCodeBox)
        Me.Panel8.Controls.Add(Me.SequenceNameLabel)
        Me.Panel8.Controls.Add(Me.Label75)
        Me.Panel8.Controls.Add(Me.cboNyukinGrpKbn)
        Me.Panel8.Controls.Add(Me.Label45)
        Me.Panel8.Controls.Add(Me.pnlSime)
        Me.Panel8.Controls.Add(Me.lblKaisyuTudo)
        Me.Panel8.Controls.Add(Me.AllCollectorCodeBox)
        Me.Panel8.Controls.Add(Me.Label46)
        Me.Panel8.Controls.Add(Me.Label47)
        Me.Panel8.Controls.Add(Me.Label49)
        Me.Panel8.Controls.Add(Me.cboSimeYmd1)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd1)
        Me.Panel8.Controls.Add(Me.Label50)
        Me.Panel8.Controls.Add(Me.cboSimeYmd2)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd2)
        Me.Panel8.Controls.Add(Me.Label51)
        Me.Panel8.Controls.Add(Me.cboSimeYmd3)
        Me.Panel8.Controls.Add(Me.txtKaisyuCd3)
        Me.Panel8.Controls.Add(Me.Label52)
        Me.Panel8.Controls.Add(Me.cboChuketM)
        Me.Panel8.Controls.Add(Me.Label37)
        Me.Panel8.Controls.Add(Me.cboChuketD)
        Me.Panel8.Controls.Add(Me.Label35)
        Me.Panel8.Controls.Add(Me.txtChuketKaisyuCd)
        Me.Panel8.Controls.Add(Me.Label53)
        Me.Panel8.Controls.Add(Me.cboHonketM)
        Me.Panel8.Controls.Add(Me.Label78)
        Me.Panel8.Controls.Add(Me.cboHonketD)
        Me.Panel8.Controls.Add(Me.Label77)
        Me.Panel8.Controls.Add(Me.txtHonketKaisyuCd)
        Me.Panel8.Controls.Add(Me.btnYoteiKakunin)
        Me.Panel8.Controls.Add(Me.lblSeiqSim)
        Me.Panel8.Controls.Add(Me.lblSeiqKakutei)
        Me.Panel8.Controls.Add(Me.Label56)
        Me.Panel8.Controls.Add(Me.txtYsn_t_day)
        Me.Panel8.Controls.Add(Me.Label54)
        Me.Panel8.Controls.Add(Me.txtYsn_t_gak)
        Me.Panel8.Controls.Add(Me.Label55)
        Me.Panel8.Controls.Add(Me.txtYsn_r_day)
        Me.Panel8.Controls.Add(Me.Label48)
        Me.Panel8.Controls.Add(Me.txtYsn_r_gak)
        '
        'Panel9
        '
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Location = New System.Drawing.Point(368, 410)
        Me.Panel9.Size = New System.Drawing.Size(360, 182)
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.TabIndex = 5
        Me.Panel9.Controls.Add(Me.Label34)
        Me.Panel9.Controls.Add(Me.cboTaxProcFl)
        Me.Panel9.Controls.Add(Me.Label39)
        Me.Panel9.Controls.Add(Me.TaxRoundingFlagCombo)
        Me.Panel9.Controls.Add(Me.Label40)
        Me.Panel9.Controls.Add(Me.AmountRoundingFlagCombo)
        Me.Panel9.Controls.Add(Me.Label38)
        Me.Panel9.Controls.Add(Me.cboGenkakeFl)
        Me.Panel9.Controls.Add(Me.Label71)
        Me.Panel9.Controls.Add(Me.cboTesuuryoFl)
        Me.Panel9.Controls.Add(Me.Label73)
        Me.Panel9.Controls.Add(Me.txtTegataSite)
        Me.Panel9.Controls.Add(Me.Label33)
        Me.Panel9.Controls.Add(Me.AccountCodeBox)
        Me.Panel9.Controls.Add(Me.AccountNameLabel)
        Me.Panel9.Controls.Add(Me.Label80)
        Me.Panel9.Controls.Add(Me.txtSousaiSirskCd)
        Me.Panel9.Controls.Add(Me.lblSousaiSirskRm)
        '
        'Panel10
        '
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Location = New System.Drawing.Point(368, 4)
        Me.Panel10.Size = New System.Drawing.Size(360, 402)
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.TabIndex = 4
        Me.Panel10.Controls.Add(Me.Label36)
        Me.Panel10.Controls.Add(Me.lblTokskKbn1)
        Me.Panel10.Controls.Add(Me.txtTokskKbn1)
        Me.Panel10.Controls.Add(Me.lblTokskKbn2)
        Me.Panel10.Controls.Add(Me.txtTokskKbn2)
        Me.Panel10.Controls.Add(Me.lblTokskKbn3)
        Me.Panel10.Controls.Add(Me.txtTokskKbn3)
        Me.Panel10.Controls.Add(Me.lblTokskKbn4)
        Me.Panel10.Controls.Add(Me.txtTokskKbn4)
        Me.Panel10.Controls.Add(Me.lblTokskKbn5)
        Me.Panel10.Controls.Add(Me.txtTokskKbn5)
        Me.Panel10.Controls.Add(Me.Label28)
        Me.Panel10.Controls.Add(Me.txtTokskBnrCd1)
        Me.Panel10.Controls.Add(Me.SpecialBannerNameLabel1)
        Me.Panel10.Controls.Add(Me.txtTokskBnrCd2)
        Me.Panel10.Controls.Add(Me.SpecialBannerNameLabel2)
        Me.Panel10.Controls.Add(Me.txtTokskBnrCd3)
        Me.Panel10.Controls.Add(Me.SpecialBannerNameLabel3)
        Me.Panel10.Controls.Add(Me.txtTokskBnrCd4)
        Me.Panel10.Controls.Add(Me.SpecialBannerNameLabel4)
        Me.Panel10.Controls.Add(Me.txtTokskBnrCd5)
        Me.Panel10.Controls.Add(Me.SpecialBannerNameLabel5)
        Me.Panel10.Controls.Add(Me.Label12)
        Me.Panel10.Controls.Add(Me.cboTokskSyubetu)
        Me.Panel10.Controls.Add(Me.Label13)
        Me.Panel10.Controls.Add(Me.txtTikuCd)
        Me.Panel10.Controls.Add(Me.DistrictRemarkLabel)
        Me.Panel10.Controls.Add(Me.Label31)
        Me.Panel10.Controls.Add(Me.txtGotantou)
        Me.Panel10.Controls.Add(Me.Label41)
        Me.Panel10.Controls.Add(Me.cboTkaSyurui)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Controls.Add(Me.txtTkaKakeRate)
        Me.Panel10.Controls.Add(Me.Label44)
        Me.Panel10.Controls.Add(Me.Label65)
        Me.Panel10.Controls.Add(Me.DeliveryPrintFlagCombo)
        Me.Panel10.Controls.Add(Me.Label66)
        Me.Panel10.Controls.Add(Me.ClaimPrintFlagCombo)
        Me.Panel10.Controls.Add(Me.Label61)
        Me.Panel10.Controls.Add(Me.cboMitPrnFl)
        Me.Panel10.Controls.Add(Me.lblGaiJyuPrnFl_Title)
        Me.Panel10.Controls.Add(Me.ForeignReceiptPrintFlagCombo)
        Me.Panel10.Controls.Add(Me.lblUnsou)
        Me.Panel10.Controls.Add(Me.txtUnsouCd)
        Me.Panel10.Controls.Add(Me.lblUnsouRm)
        Me.Panel10.Controls.Add(Me.lblSoufu)
        Me.Panel10.Controls.Add(Me.txtSoufuCd)
        Me.Panel10.Controls.Add(Me.lblSoufuRm)
        '
        'cboItiranNyukinGrpKbn
        '
        Me.cboItiranNyukinGrpKbn.Name = "cboItiranNyukinGrpKbn"
        Me.cboItiranNyukinGrpKbn.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranNyukinGrpKbn.Size = New System.Drawing.Size(100, 19)
        Me.cboItiranNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboItiranNyukinGrpKbn.TabIndex = 9
        '
        'UsageTypeCombo
        '
        Me.UsageTypeCombo.Name = "UsageTypeCombo"
        Me.UsageTypeCombo.Location = New System.Drawing.Point(96, 444)
        Me.UsageTypeCombo.Size = New System.Drawing.Size(120, 19)
        Me.UsageTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UsageTypeCombo.TabIndex = 43
        '
        'txtBikou3
        '
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Location = New System.Drawing.Point(96, 378)
        Me.txtBikou3.Size = New System.Drawing.Size(260, 19)
        Me.txtBikou3.TabIndex = 36
        '
        'txtBikou2
        '
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Location = New System.Drawing.Point(96, 356)
        Me.txtBikou2.Size = New System.Drawing.Size(260, 19)
        Me.txtBikou2.TabIndex = 34
        '
        'Label81
        '
        Me.Label81.Name = "Label81"
        Me.Label81.Location = New System.Drawing.Point(4, 378)
        Me.Label81.Size = New System.Drawing.Size(90, 19)
        Me.Label81.TabIndex = 35
        Me.Label81.Text = "備考3"
        Me.Label81.AutoSize = False
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.Name = "Label76"
        Me.Label76.Location = New System.Drawing.Point(4, 356)
        Me.Label76.Size = New System.Drawing.Size(90, 19)
        Me.Label76.TabIndex = 33
        Me.Label76.Text = "備考2"
        Me.Label76.AutoSize = False
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Location = New System.Drawing.Point(732, 442)
        Me.Panel11.Size = New System.Drawing.Size(360, 72)
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.TabIndex = 8
        Me.Panel11.Controls.Add(Me.Label24)
        Me.Panel11.Controls.Add(Me.MaintenanceDateLabel)
        Me.Panel11.Controls.Add(Me.Label18)
        Me.Panel11.Controls.Add(Me.lblInpman)
        Me.Panel11.Controls.Add(Me.Label16)
        Me.Panel11.Controls.Add(Me.lblCnter)
        '
        'pnlFurikae
        '
        Me.pnlFurikae.Name = "pnlFurikae"
        Me.pnlFurikae.Location = New System.Drawing.Point(4, 502)
        Me.pnlFurikae.Size = New System.Drawing.Size(360, 138)
        Me.pnlFurikae.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFurikae.TabIndex = 3
        Me.pnlFurikae.Controls.Add(Me.Label82)
        Me.pnlFurikae.Controls.Add(Me.AutoDebitRequiredCheck)
        Me.pnlFurikae.Controls.Add(Me.Label92)
        Me.pnlFurikae.Controls.Add(Me.AutoDebitAccountPanel)
        Me.pnlFurikae.Controls.Add(Me.Label85)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankCd)
        Me.pnlFurikae.Controls.Add(Me.Label86)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankNm)
        Me.pnlFurikae.Controls.Add(Me.Label87)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenCd)
        Me.pnlFurikae.Controls.Add(Me.Label88)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenNm)
        Me.pnlFurikae.Controls.Add(Me.Label83)
        Me.pnlFurikae.Controls.Add(Me.AutoDebitAccountTypePanel)
        Me.pnlFurikae.Controls.Add(Me.Label89)
        Me.pnlFurikae.Controls.Add(Me.txtJidoKozaNo)
        Me.pnlFurikae.Controls.Add(Me.Label90)
        Me.pnlFurikae.Controls.Add(Me.txtJidoMeigi)
        '
        'Label82
        '
        Me.Label82.Name = "Label82"
        Me.Label82.Location = New System.Drawing.Point(4, 4)
        Me.Label82.Size = New System.Drawing.Size(90, 19)
        Me.Label82.TabIndex = 0
        Me.Label82.Text = "振替依頼"
        Me.Label82.AutoSize = False
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AutoDebitRequiredCheck
        '
        Me.AutoDebitRequiredCheck.Name = "AutoDebitRequiredCheck"
        Me.AutoDebitRequiredCheck.Location = New System.Drawing.Point(96, 4)
        Me.AutoDebitRequiredCheck.Size = New System.Drawing.Size(150, 19)
        Me.AutoDebitRequiredCheck.TabIndex = 1
        Me.AutoDebitRequiredCheck.Text = "FB振替依頼する"
        '
        'Label92
        '
        Me.Label92.Name = "Label92"
        Me.Label92.Location = New System.Drawing.Point(4, 26)
        Me.Label92.Size = New System.Drawing.Size(90, 19)
        Me.Label92.TabIndex = 2
        Me.Label92.Text = "引落口座"
        Me.Label92.AutoSize = False
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AutoDebitAccountPanel
        '
        Me.AutoDebitAccountPanel.Name = "AutoDebitAccountPanel"
        Me.AutoDebitAccountPanel.Location = New System.Drawing.Point(96, 25)
        Me.AutoDebitAccountPanel.Size = New System.Drawing.Size(240, 21)
        Me.AutoDebitAccountPanel.TabIndex = 3
        Me.AutoDebitAccountPanel.Controls.Add(Me.radJidoHikiKozaFl_KozaCd)
        Me.AutoDebitAccountPanel.Controls.Add(Me.radJidoHikiKozaFl_Toksk)
        '
        'radJidoHikiKozaFl_KozaCd
        '
        Me.radJidoHikiKozaFl_KozaCd.Name = "radJidoHikiKozaFl_KozaCd"
        Me.radJidoHikiKozaFl_KozaCd.Location = New System.Drawing.Point(2, 1)
        Me.radJidoHikiKozaFl_KozaCd.Size = New System.Drawing.Size(120, 19)
        Me.radJidoHikiKozaFl_KozaCd.TabIndex = 0
        Me.radJidoHikiKozaFl_KozaCd.Text = "取引口座を使用"
        '
        'radJidoHikiKozaFl_Toksk
        '
        Me.radJidoHikiKozaFl_Toksk.Name = "radJidoHikiKozaFl_Toksk"
        Me.radJidoHikiKozaFl_Toksk.Location = New System.Drawing.Point(124, 1)
        Me.radJidoHikiKozaFl_Toksk.Size = New System.Drawing.Size(110, 19)
        Me.radJidoHikiKozaFl_Toksk.TabIndex = 1
        Me.radJidoHikiKozaFl_Toksk.Text = "得意先で設定"
        '
        'AutoDebitAccountTypePanel
        '
        Me.AutoDebitAccountTypePanel.Name = "AutoDebitAccountTypePanel"
        Me.AutoDebitAccountTypePanel.Location = New System.Drawing.Point(96, 91)
        Me.AutoDebitAccountTypePanel.Size = New System.Drawing.Size(120, 21)
        Me.AutoDebitAccountTypePanel.TabIndex = 13
        Me.AutoDebitAccountTypePanel.Controls.Add(Me.radJidoKozaSyu_Futu)
        Me.AutoDebitAccountTypePanel.Controls.Add(Me.radJidoKozaSyu_Toza)
        '
        'radJidoKozaSyu_Toza
        '
        Me.radJidoKozaSyu_Toza.Name = "radJidoKozaSyu_Toza"
        Me.radJidoKozaSyu_Toza.Location = New System.Drawing.Point(59, 1)
        Me.radJidoKozaSyu_Toza.Size = New System.Drawing.Size(55, 19)
        Me.radJidoKozaSyu_Toza.TabIndex = 1
        Me.radJidoKozaSyu_Toza.Text = "当座"
        '
        'radJidoKozaSyu_Futu
        '
        Me.radJidoKozaSyu_Futu.Name = "radJidoKozaSyu_Futu"
        Me.radJidoKozaSyu_Futu.Location = New System.Drawing.Point(2, 1)
        Me.radJidoKozaSyu_Futu.Size = New System.Drawing.Size(55, 19)
        Me.radJidoKozaSyu_Futu.TabIndex = 0
        Me.radJidoKozaSyu_Futu.Text = "普通"
        '
        'Label85
        '
        Me.Label85.Name = "Label85"
        Me.Label85.Location = New System.Drawing.Point(4, 48)
        Me.Label85.Size = New System.Drawing.Size(90, 19)
        Me.Label85.TabIndex = 4
        Me.Label85.Text = "引落銀行ｺｰﾄﾞ"
        Me.Label85.AutoSize = False
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label86
        '
        Me.Label86.Name = "Label86"
        Me.Label86.Location = New System.Drawing.Point(148, 48)
        Me.Label86.Size = New System.Drawing.Size(60, 19)
        Me.Label86.TabIndex = 6
        Me.Label86.Text = "銀行名"
        Me.Label86.AutoSize = False
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label87
        '
        Me.Label87.Name = "Label87"
        Me.Label87.Location = New System.Drawing.Point(4, 70)
        Me.Label87.Size = New System.Drawing.Size(90, 19)
        Me.Label87.TabIndex = 8
        Me.Label87.Text = "引落支店ｺｰﾄﾞ"
        Me.Label87.AutoSize = False
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label88
        '
        Me.Label88.Name = "Label88"
        Me.Label88.Location = New System.Drawing.Point(148, 70)
        Me.Label88.Size = New System.Drawing.Size(60, 19)
        Me.Label88.TabIndex = 10
        Me.Label88.Text = "支店名"
        Me.Label88.AutoSize = False
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.Name = "Label83"
        Me.Label83.Location = New System.Drawing.Point(4, 92)
        Me.Label83.Size = New System.Drawing.Size(90, 19)
        Me.Label83.TabIndex = 12
        Me.Label83.Text = "口座種別"
        Me.Label83.AutoSize = False
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label89
        '
        Me.Label89.Name = "Label89"
        Me.Label89.Location = New System.Drawing.Point(218, 92)
        Me.Label89.Size = New System.Drawing.Size(60, 19)
        Me.Label89.TabIndex = 14
        Me.Label89.Text = "口座番号"
        Me.Label89.AutoSize = False
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label90
        '
        Me.Label90.Name = "Label90"
        Me.Label90.Location = New System.Drawing.Point(4, 114)
        Me.Label90.Size = New System.Drawing.Size(90, 19)
        Me.Label90.TabIndex = 16
        Me.Label90.Text = "口座名義"
        Me.Label90.AutoSize = False
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label91
        '
        Me.Label91.Name = "Label91"
        '
        'txtJidoMeigi
        '
        Me.txtJidoMeigi.Name = "txtJidoMeigi"
        Me.txtJidoMeigi.Location = New System.Drawing.Point(96, 114)
        Me.txtJidoMeigi.Size = New System.Drawing.Size(260, 19)
        Me.txtJidoMeigi.TabIndex = 17
        '
        'pnlItiran
        '
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Location = New System.Drawing.Point(0, 188)
        Me.pnlItiran.Size = New System.Drawing.Size(1090, 400)
        Me.pnlItiran.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiran.TabIndex = 0
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranYmd)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranNyukinGrpKbn)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        '
        '_detailPanel
        '
        Me._detailPanel.Name = "_detailPanel"
        Me._detailPanel.Location = New System.Drawing.Point(0, 34)
        Me._detailPanel.Size = New System.Drawing.Size(1090, 600)
        Me._detailPanel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._detailPanel.TabIndex = 0
        Me._detailPanel.Controls.Add(Me.pnlKobetuBody)
        Me._detailPanel.Controls.Add(Me.Panel2)
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "名称"
        Me.Label2.AutoSize = False
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Size = New System.Drawing.Size(60, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "コード"
        Me.Label1.AutoSize = False
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInpman
        '
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Location = New System.Drawing.Point(96, 26)
        Me.lblInpman.Size = New System.Drawing.Size(160, 19)
        Me.lblInpman.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInpman.TabIndex = 3
        Me.lblInpman.AutoSize = False
        Me.lblInpman.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNm1
        '
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Location = New System.Drawing.Point(96, 4)
        Me.txtNm1.Size = New System.Drawing.Size(260, 19)
        Me.txtNm1.TabIndex = 1
        '
        'txtFaxno
        '
        Me.txtFaxno.Name = "txtFaxno"
        Me.txtFaxno.Location = New System.Drawing.Point(96, 268)
        Me.txtFaxno.Size = New System.Drawing.Size(150, 19)
        Me.txtFaxno.TabIndex = 24
        '
        'txtTelno
        '
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Location = New System.Drawing.Point(96, 246)
        Me.txtTelno.Size = New System.Drawing.Size(150, 19)
        Me.txtTelno.TabIndex = 22
        '
        'txtAdr2
        '
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Location = New System.Drawing.Point(96, 180)
        Me.txtAdr2.Size = New System.Drawing.Size(260, 19)
        Me.txtAdr2.TabIndex = 18
        '
        'txtAdr1
        '
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Location = New System.Drawing.Point(96, 158)
        Me.txtAdr1.Size = New System.Drawing.Size(260, 19)
        Me.txtAdr1.TabIndex = 17
        '
        'txtPostNo
        '
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Location = New System.Drawing.Point(96, 136)
        Me.txtPostNo.Size = New System.Drawing.Size(80, 19)
        Me.txtPostNo.TabIndex = 15
        '
        '_kanaTextBox
        '
        Me._kanaTextBox.Name = "_kanaTextBox"
        Me._kanaTextBox.Location = New System.Drawing.Point(96, 92)
        Me._kanaTextBox.Size = New System.Drawing.Size(260, 19)
        Me._kanaTextBox.TabIndex = 9
        '
        'txtRm
        '
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Location = New System.Drawing.Point(96, 70)
        Me.txtRm.Size = New System.Drawing.Size(160, 19)
        Me.txtRm.TabIndex = 7
        '
        'txtNm2
        '
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Location = New System.Drawing.Point(96, 26)
        Me.txtNm2.Size = New System.Drawing.Size(260, 19)
        Me.txtNm2.TabIndex = 2
        '
        'lblTanRm
        '
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Location = New System.Drawing.Point(148, 422)
        Me.lblTanRm.Size = New System.Drawing.Size(160, 19)
        Me.lblTanRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanRm.TabIndex = 41
        Me.lblTanRm.AutoSize = False
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DistrictRemarkLabel
        '
        Me.DistrictRemarkLabel.Name = "DistrictRemarkLabel"
        Me.DistrictRemarkLabel.Location = New System.Drawing.Point(148, 180)
        Me.DistrictRemarkLabel.Size = New System.Drawing.Size(180, 19)
        Me.DistrictRemarkLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DistrictRemarkLabel.TabIndex = 26
        Me.DistrictRemarkLabel.AutoSize = False
        Me.DistrictRemarkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUrl
        '
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Location = New System.Drawing.Point(96, 312)
        Me.txtUrl.Size = New System.Drawing.Size(210, 19)
        Me.txtUrl.TabIndex = 29
        '
        'txtMail
        '
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Location = New System.Drawing.Point(96, 290)
        Me.txtMail.Size = New System.Drawing.Size(210, 19)
        Me.txtMail.TabIndex = 26
        '
        'txtEigTntCd
        '
        Me.txtEigTntCd.Name = "txtEigTntCd"
        Me.txtEigTntCd.Location = New System.Drawing.Point(96, 422)
        Me.txtEigTntCd.Size = New System.Drawing.Size(50, 19)
        Me.txtEigTntCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtEigTntCd.orgLabelRm = Me.lblTanRm
        Me.txtEigTntCd.TabIndex = 40
        '
        'txtTikuCd
        '
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.Location = New System.Drawing.Point(96, 180)
        Me.txtTikuCd.Size = New System.Drawing.Size(50, 19)
        Me.txtTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.orgLabelRm = Me.DistrictRemarkLabel
        Me.txtTikuCd.TabIndex = 25
        '
        'lblMode
        '
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Location = New System.Drawing.Point(198, 4)
        Me.lblMode.Size = New System.Drawing.Size(50, 19)
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMode.TabIndex = 2
        Me.lblMode.Text = "新規"
        Me.lblMode.AutoSize = False
        '
        'Label24
        '
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New System.Drawing.Point(4, 4)
        Me.Label24.Size = New System.Drawing.Size(90, 19)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "更新日時"
        Me.Label24.AutoSize = False
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New System.Drawing.Point(4, 26)
        Me.Label18.Size = New System.Drawing.Size(90, 19)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "登録担当者"
        Me.Label18.AutoSize = False
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintenanceDateLabel
        '
        Me.MaintenanceDateLabel.Name = "MaintenanceDateLabel"
        Me.MaintenanceDateLabel.Location = New System.Drawing.Point(96, 4)
        Me.MaintenanceDateLabel.Size = New System.Drawing.Size(160, 19)
        Me.MaintenanceDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaintenanceDateLabel.TabIndex = 1
        Me.MaintenanceDateLabel.AutoSize = False
        Me.MaintenanceDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImeComp
        '
        '
        'txtCd
        '
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Location = New System.Drawing.Point(66, 4)
        Me.txtCd.Size = New System.Drawing.Size(130, 19)
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.TabIndex = 1
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Location = New System.Drawing.Point(0, 28)
        Me.pnlKobetuBody.Size = New System.Drawing.Size(1090, 600)
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.TabIndex = 0
        Me.pnlKobetuBody.Controls.Add(Me.Panel6)
        Me.pnlKobetuBody.Controls.Add(Me.lblTitle_IraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.txtIraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.pnlFurikae)
        Me.pnlKobetuBody.Controls.Add(Me.Panel10)
        Me.pnlKobetuBody.Controls.Add(Me.Panel9)
        Me.pnlKobetuBody.Controls.Add(Me.Panel8)
        Me.pnlKobetuBody.Controls.Add(Me.DetailAccountingPanel)
        Me.pnlKobetuBody.Controls.Add(Me.Panel11)
        '
        'Label25
        '
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New System.Drawing.Point(262, 4)
        Me.Label25.Size = New System.Drawing.Size(400, 19)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "登録済みの得意先コードを指定すると修正モードになります"
        Me.Label25.AutoSize = False
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranMstCd.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranMstCd.TabIndex = 2
        '
        'spdMaster
        '
        Me.spdMaster.Name = "spdMaster"
        Me.spdMaster.Location = New System.Drawing.Point(0, 0)
        Me.spdMaster.Size = New System.Drawing.Size(1090, 400)
        Me.spdMaster.Sheets.Add(Me.spdMaster_Sheet1)
        Me.spdMaster.TabIndex = 13
        '
        'spdMaster_Sheet1
        '
        '
        'txtItiranStr
        '
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranStr.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranStr.TabIndex = 1
        '
        'txtItiranCd
        '
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranCd.Size = New System.Drawing.Size(100, 19)
        Me.txtItiranCd.TabIndex = 0
        '
        'lblSetumei
        '
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Size = New System.Drawing.Size(1090, 40)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.AutoSize = False
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Size = New System.Drawing.Size(1090, 188)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.TabIndex = 1
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranHead.Controls.Add(Me.Panel3)
        '
        'Label17
        '
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(278, 4)
        Me.Label17.Size = New System.Drawing.Size(50, 19)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "を含む"
        Me.Label17.AutoSize = False
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJoken
        '
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Location = New System.Drawing.Point(76, 4)
        Me.txtJoken.Size = New System.Drawing.Size(200, 19)
        Me.txtJoken.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(4, 4)
        Me.Label19.Size = New System.Drawing.Size(70, 19)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "検索条件"
        Me.Label19.AutoSize = False
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(548, 4)
        Me.Label3.Size = New System.Drawing.Size(60, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "事業所"
        Me.Label3.AutoSize = False
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_displayButton
        '
        Me._displayButton.Name = "_displayButton"
        Me._displayButton.Location = New System.Drawing.Point(784, 3)
        Me._displayButton.Size = New System.Drawing.Size(90, 21)
        Me._displayButton.TabIndex = 8
        Me._displayButton.Text = "表示(F1)"
        '
        'txtJidoKozaNo
        '
        Me.txtJidoKozaNo.Name = "txtJidoKozaNo"
        Me.txtJidoKozaNo.Location = New System.Drawing.Point(280, 92)
        Me.txtJidoKozaNo.Size = New System.Drawing.Size(80, 19)
        Me.txtJidoKozaNo.TabIndex = 15
        '
        'txtJidoSitenNm
        '
        Me.txtJidoSitenNm.Name = "txtJidoSitenNm"
        Me.txtJidoSitenNm.Location = New System.Drawing.Point(210, 70)
        Me.txtJidoSitenNm.Size = New System.Drawing.Size(150, 19)
        Me.txtJidoSitenNm.TabIndex = 11
        '
        'txtJidoSitenCd
        '
        Me.txtJidoSitenCd.Name = "txtJidoSitenCd"
        Me.txtJidoSitenCd.Location = New System.Drawing.Point(96, 70)
        Me.txtJidoSitenCd.Size = New System.Drawing.Size(50, 19)
        Me.txtJidoSitenCd.TabIndex = 9
        '
        'txtJidoBankNm
        '
        Me.txtJidoBankNm.Name = "txtJidoBankNm"
        Me.txtJidoBankNm.Location = New System.Drawing.Point(210, 48)
        Me.txtJidoBankNm.Size = New System.Drawing.Size(150, 19)
        Me.txtJidoBankNm.TabIndex = 7
        '
        'txtJidoBankCd
        '
        Me.txtJidoBankCd.Name = "txtJidoBankCd"
        Me.txtJidoBankCd.Location = New System.Drawing.Point(96, 48)
        Me.txtJidoBankCd.Size = New System.Drawing.Size(50, 19)
        Me.txtJidoBankCd.TabIndex = 5
        '
        'Label84
        '
        Me.Label84.Name = "Label84"
        '
        'txtIraininNm
        '
        Me.txtIraininNm.Name = "txtIraininNm"
        Me.txtIraininNm.Location = New System.Drawing.Point(96, 478)
        Me.txtIraininNm.Size = New System.Drawing.Size(260, 19)
        Me.txtIraininNm.TabIndex = 2
        '
        'lblTitle_IraininNm
        '
        Me.lblTitle_IraininNm.Name = "lblTitle_IraininNm"
        Me.lblTitle_IraininNm.Location = New System.Drawing.Point(4, 478)
        Me.lblTitle_IraininNm.Size = New System.Drawing.Size(90, 19)
        Me.lblTitle_IraininNm.TabIndex = 1
        Me.lblTitle_IraininNm.Text = "振込依頼人名"
        Me.lblTitle_IraininNm.AutoSize = False
        Me.lblTitle_IraininNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.Name = "Label93"
        '
        'Label94
        '
        Me.Label94.Name = "Label94"
        '
        'lblGaikoku_Title
        '
        Me.lblGaikoku_Title.Name = "lblGaikoku_Title"
        Me.lblGaikoku_Title.Location = New System.Drawing.Point(4, 114)
        Me.lblGaikoku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGaikoku_Title.TabIndex = 10
        Me.lblGaikoku_Title.Text = "国内/海外"
        Me.lblGaikoku_Title.AutoSize = False
        Me.lblGaikoku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTukaCd_Title
        '
        Me.lblTukaCd_Title.Name = "lblTukaCd_Title"
        Me.lblTukaCd_Title.Location = New System.Drawing.Point(218, 114)
        Me.lblTukaCd_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblTukaCd_Title.TabIndex = 12
        Me.lblTukaCd_Title.Text = "通貨"
        Me.lblTukaCd_Title.AutoSize = False
        Me.lblTukaCd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DetailAccountingPanel
        '
        Me.DetailAccountingPanel.Name = "DetailAccountingPanel"
        Me.DetailAccountingPanel.Location = New System.Drawing.Point(732, 366)
        Me.DetailAccountingPanel.Size = New System.Drawing.Size(360, 72)
        Me.DetailAccountingPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DetailAccountingPanel.TabIndex = 7
        Me.DetailAccountingPanel.Controls.Add(Me.AuxiliaryVoucherLabel)
        Me.DetailAccountingPanel.Controls.Add(Me.AccountingRemarkBox)
        Me.DetailAccountingPanel.Controls.Add(Me.lblBugyoTorisk)
        Me.DetailAccountingPanel.Controls.Add(Me.txtBugyoTorisk)
        Me.DetailAccountingPanel.Controls.Add(Me.lblDaijinHjo)
        Me.DetailAccountingPanel.Controls.Add(Me.ProxyRemarkBox)
        '
        'Label64
        '
        Me.Label64.Name = "Label64"
        '
        'cboFindNyukinGrpKbn
        '
        Me.cboFindNyukinGrpKbn.Name = "cboFindNyukinGrpKbn"
        Me.cboFindNyukinGrpKbn.Location = New System.Drawing.Point(632, 62)
        Me.cboFindNyukinGrpKbn.Size = New System.Drawing.Size(120, 19)
        Me.cboFindNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFindNyukinGrpKbn.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(540, 62)
        Me.Label15.Size = New System.Drawing.Size(90, 19)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "入金グループ"
        Me.Label15.AutoSize = False
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl1 / pnlTitle
        '
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.lblFrmTitle.Text = "得意先登録"
        '
        'CustomerEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 560)
        Me.Controls.Add(Me._detailPanel)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_M32_001"
        Me.Text = "得意先登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
