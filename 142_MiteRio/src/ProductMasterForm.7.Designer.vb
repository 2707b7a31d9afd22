Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    ' 画面レイアウト：この部分だけはどこにも無かったので、宣言された部品とコードの使い方から最も簡単な形で書いたもの。
    ' 一覧（pnl1：条件 pnlItiranHead／グリッド pnlItiran）と個別（_detailPanel：コード欄 Panel2／入力欄 pnlKobetuBody）。
    ' グリッドの列・書式はコード（SetSpdDefine）が作る。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblHinKbn5 = New System.Windows.Forms.Label()
        Me.lblHinKbn4 = New System.Windows.Forms.Label()
        Me.lblHinKbn3 = New System.Windows.Forms.Label()
        Me.lblHinKbn2 = New System.Windows.Forms.Label()
        Me.lblHinKbn1 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblKikakuTitle = New System.Windows.Forms.Label()
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum()
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate()
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLeadTime = New MiteRio.Ctl_GcColorNum()
        Me.txtHiriSur = New MiteRio.Ctl_GcColorNum()
        Me.cboKazeiUricd = New MiteRio.Ctl_GcColorCombo()
        Me.cboHinSyuCdJyu = New MiteRio.Ctl_GcColorCombo()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cboHinSyuCdSir = New MiteRio.Ctl_GcColorCombo()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cboHinSyuCdHtu = New MiteRio.Ctl_GcColorCombo()
        Me.cboKazeiSircd = New MiteRio.Ctl_GcColorCombo()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboHinSyuCdUri = New MiteRio.Ctl_GcColorCombo()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboHinSyuCdNsk = New MiteRio.Ctl_GcColorCombo()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboKakerituYouhi = New MiteRio.Ctl_GcColorCombo()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboZaikoYouhi = New MiteRio.Ctl_GcColorCombo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTanaHou = New MiteRio.Ctl_GcColorCombo()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboTankaFl = New MiteRio.Ctl_GcColorCombo()
        Me.lblTankaFl = New System.Windows.Forms.Label()
        Me.cboGenkaHou = New MiteRio.Ctl_GcColorCombo()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtHgenTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtHsirTnkKomi = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk4_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk3_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk2_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk1_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtHuriCaseTnkKomi = New MiteRio.Ctl_GcColorNum()
        Me.txtHuriTnkKomi = New MiteRio.Ctl_GcColorNum()
        Me.txtHsirTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk4_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk3_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk2_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtUriTnk1_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtHuriCaseTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtHuriTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtHgenCaseTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox()
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTaniJur = New MiteRio.Ctl_GcColorNum()
        Me.txtFindHinBnrCd1 = New MiteRio.Ctl_GcCdBox()
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.txtFindHinBnrCd6 = New MiteRio.Ctl_GcCdBox()
        Me.txtFindHinBnrCd5 = New MiteRio.Ctl_GcCdBox()
        Me.txtFindHinBnrCd4 = New MiteRio.Ctl_GcCdBox()
        Me.txtFindHinBnrCd3 = New MiteRio.Ctl_GcCdBox()
        Me.txtFindHinBnrCd2 = New MiteRio.Ctl_GcCdBox()
        Me.lblItiranHinBnr6 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr5 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr4 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr3 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr2 = New System.Windows.Forms.Label()
        Me.txtFindSoukoCd = New MiteRio.Ctl_GcCdBox()
        Me.txtFindSirskCd = New MiteRio.Ctl_GcCdBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkFindKoseiIppan = New MiteRio.Ctl_ColorCheck()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkFindZaikoHi = New MiteRio.Ctl_ColorCheck()
        Me.chkFindZaikoYou = New MiteRio.Ctl_ColorCheck()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.chkFindKoseiKansei = New MiteRio.Ctl_ColorCheck()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkFindSiyoOff = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSiyoOn = New MiteRio.Ctl_ColorCheck()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtFindTukaCd = New MiteRio.Ctl_GcCdBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.radLotFl_Normal = New MiteRio.Ctl_ColorRadio()
        Me.radLotFl_Lot = New MiteRio.Ctl_ColorRadio()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.chkFindLotFl_Lot = New MiteRio.Ctl_ColorCheck()
        Me.chkFindLotFl_Normal = New MiteRio.Ctl_ColorCheck()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtZaikoCaseTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtZaikoTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.cboCaseTaniNm = New MiteRio.Ctl_GcColorCombo()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtJurUriTnk4_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk3_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk2_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk1_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk4_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk3_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk2_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurUriTnk1_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurHsirTnkKomi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurHuriTnkKomi = New MiteRio.Ctl_GcColorNum()
        Me.txtJurHsirTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurHuriTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtJurHgenTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lblJurTanka = New System.Windows.Forms.Label()
        Me.pnlKobetu8 = New System.Windows.Forms.Panel()
        Me.pnlKobetu7 = New System.Windows.Forms.Panel()
        Me.pnlKobetu6 = New System.Windows.Forms.Panel()
        Me.pnlKobetu5 = New System.Windows.Forms.Panel()
        Me.pnlKobetu4_Kamoku = New System.Windows.Forms.Panel()
        Me.txtBugyoKariHjo = New MiteRio.Ctl_GcColorText()
        Me.txtYayoiKariHjo = New MiteRio.Ctl_GcColorText()
        Me.txtBugyoKariKmk = New MiteRio.Ctl_GcColorText()
        Me.txtYayoiKariKmk = New MiteRio.Ctl_GcColorText()
        Me.chkKariHjoFl = New MiteRio.Ctl_ColorCheck()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtDaijinKariKmk = New MiteRio.Ctl_GcColorText()
        Me.txtDaijinKariHjo = New MiteRio.Ctl_GcColorText()
        Me.pnlKobetu3 = New System.Windows.Forms.Panel()
        Me.pnlKobetu2 = New System.Windows.Forms.Panel()
        Me.pnlKobetu1 = New System.Windows.Forms.Panel()
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText()
        Me.txtItiranDaijinKmk = New MiteRio.Ctl_GcColorText()
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText()
        Me.txtItiranBugyoHjo = New MiteRio.Ctl_GcColorText()
        Me.txtItiranBugyoKmk = New MiteRio.Ctl_GcColorText()
        Me.chkSyokeihiFl = New MiteRio.Ctl_ColorCheck()
        Me.lblSyokeihiTitle = New System.Windows.Forms.Label()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me._detailPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.txtNm1 = New MiteRio.Ctl_GcColorText()
        Me.KanaNameText = New MiteRio.Ctl_GcColorText()
        Me.txtRm = New MiteRio.Ctl_GcColorText()
        Me.txtNm2 = New MiteRio.Ctl_GcColorText()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.txtTaniNm = New MiteRio.Ctl_GcColorText()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.txtCd = New MiteRio.Ctl_GcCdBox()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText()
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtJoken = New MiteRio.Ctl_GcColorText()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._displayButton = New System.Windows.Forms.Button()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText()
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText()
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.lblCaseTanka = New System.Windows.Forms.Label()
        Me.lblCaseKomi = New System.Windows.Forms.Label()
        Me.lblCaseNuki = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo()
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo()
        Me.cboTaniNm = New MiteRio.Ctl_GcColorCombo()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.cboJurTaniNm = New MiteRio.Ctl_GcColorCombo()
        Me.cboItiranTaniNm = New MiteRio.Ctl_GcColorCombo()
        Me.radSiyoOn = New MiteRio.Ctl_ColorRadio()
        Me.radSiyoOff = New MiteRio.Ctl_ColorRadio()
        Me.txtHatuLotto = New MiteRio.Ctl_GcColorNum()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btnSoukoTouroku = New System.Windows.Forms.Button()
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.SpinButton4 = New GrapeCity.Win.Editors.SpinButton()
        Me.SpinButton3 = New GrapeCity.Win.Editors.SpinButton()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.cboHinSyuCdPrd = New MiteRio.Ctl_GcColorCombo()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lblKouseiNm = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtHinBnrCd6 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd5 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd4 = New MiteRio.Ctl_GcCdBox()
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText()
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText()
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtZaikoJurTnkNuki = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk1_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk2_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk3_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk4_Nuki = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk1_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk2_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk3_Komi = New MiteRio.Ctl_GcColorNum()
        Me.txtCaseUriTnk4_Komi = New MiteRio.Ctl_GcColorNum()
        Me.cboZaiTankaFl = New MiteRio.Ctl_GcColorCombo()
        Me.lblZaiTankaFl = New System.Windows.Forms.Label()
        Me.cboGenTankaFl = New MiteRio.Ctl_GcColorCombo()
        Me.lblGenTankaFl = New System.Windows.Forms.Label()
        Me.cboItiranGTankaFlNm = New MiteRio.Ctl_GcColorCombo()
        Me.cboItiranTankaFlNm = New MiteRio.Ctl_GcColorCombo()
        Me.cboItiranZaiTankaFlNm = New MiteRio.Ctl_GcColorCombo()
        Me.pnlTitle.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.pnlItiranHead.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        Me.grpJokenSyosai.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        Me._detailPanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlKobetuBody.SuspendLayout()
        Me.pnlKobetu1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlKobetu2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlKobetu3.SuspendLayout()
        Me.pnlKobetu5.SuspendLayout()
        Me.pnlKobetu4_Kamoku.SuspendLayout()
        Me.pnlKobetu7.SuspendLayout()
        Me.pnlKobetu8.SuspendLayout()
        Me.pnlKobetu6.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '基底画面の部品
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(480, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(26, 26)
        Me.lblFrmTitle.Text = "商品登録"
        Me.btnF5.Text = "登録"
        Me.btnF6.Text = "取消"
        Me.btnF7.Text = ""
        Me.btnF8.Text = "一覧表示"
        Me.btnF9.Text = "削除"
        Me.btnF10.Text = "印刷､出力"
        Me.btnF11.Text = "複写"
        Me.btnF12.Text = "終了"
        Me.pnl1.Location = New System.Drawing.Point(0, 40)
        Me.pnl1.Size = New System.Drawing.Size(1000, 560)
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnlItiranHead.Controls.Add(Me.Label17)
        Me.pnlItiranHead.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranHead.Controls.Add(Me.Label19)
        Me.pnlItiranHead.Controls.Add(Me.Panel3)
        Me.pnlItiranHead.Controls.Add(Me.Label3)
        Me.pnlItiranHead.Controls.Add(Me.txtJoken)
        Me.pnlItiranHead.Controls.Add(Me._displayButton)
        Me.pnlItiranHead.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranHead.Controls.Add(Me.lblCurrentName)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.Panel3.Controls.Add(Me.radSearchCd)
        Me.Panel3.Controls.Add(Me.radSearchNm)
        Me.Panel3.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr1)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd1)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr2)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd2)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr3)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd3)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr4)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd4)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr5)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd5)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr6)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd6)
        Me.grpJokenSyosai.Controls.Add(Me.Label62)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label63)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSoukoCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label44)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTukaCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label26)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.Label68)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.Label56)
        Me.grpJokenSyosai.Controls.Add(Me.Panel6)
        Me.grpJokenSyosai.Controls.Add(Me.Label55)
        Me.grpJokenSyosai.Controls.Add(Me.Panel9)
        Me.Panel4.Controls.Add(Me.chkFindZaikoYou)
        Me.Panel4.Controls.Add(Me.chkFindZaikoHi)
        Me.Panel5.Controls.Add(Me.chkFindKoseiIppan)
        Me.Panel5.Controls.Add(Me.chkFindKoseiKansei)
        Me.Panel6.Controls.Add(Me.chkFindSiyoOn)
        Me.Panel6.Controls.Add(Me.chkFindSiyoOff)
        Me.Panel9.Controls.Add(Me.chkFindLotFl_Normal)
        Me.Panel9.Controls.Add(Me.chkFindLotFl_Lot)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.cboItiranTaniNm)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoKmk)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinKmk)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.cboItiranTankaFlNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranGTankaFlNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranZaiTankaFlNm)
        Me._detailPanel.Controls.Add(Me.pnlKobetuBody)
        Me._detailPanel.Controls.Add(Me.Panel2)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.btnSoukoTouroku)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lblMntYmd)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.lblInpman)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Controls.Add(Me.lblCnter)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu1)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu2)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu3)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu5)
        Me.pnlKobetuBody.Controls.Add(Me.lblSyokeihiTitle)
        Me.pnlKobetuBody.Controls.Add(Me.chkSyokeihiFl)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu4_Kamoku)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu7)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu8)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu6)
        Me.pnlKobetu1.Controls.Add(Me.Label6)
        Me.pnlKobetu1.Controls.Add(Me.txtNm1)
        Me.pnlKobetu1.Controls.Add(Me.lblKikakuTitle)
        Me.pnlKobetu1.Controls.Add(Me.txtNm2)
        Me.pnlKobetu1.Controls.Add(Me.Label4)
        Me.pnlKobetu1.Controls.Add(Me.KanaNameText)
        Me.pnlKobetu1.Controls.Add(Me.Label43)
        Me.pnlKobetu1.Controls.Add(Me.txtRm)
        Me.pnlKobetu1.Controls.Add(Me.Label9)
        Me.pnlKobetu1.Controls.Add(Me.cboTaniNm)
        Me.pnlKobetu1.Controls.Add(Me.Label7)
        Me.pnlKobetu1.Controls.Add(Me.cboJigyou)
        Me.pnlKobetu1.Controls.Add(Me.Label14)
        Me.pnlKobetu1.Controls.Add(Me.Panel1)
        Me.pnlKobetu1.Controls.Add(Me.Label27)
        Me.pnlKobetu1.Controls.Add(Me.lblKouseiNm)
        Me.Panel1.Controls.Add(Me.radSiyoOn)
        Me.Panel1.Controls.Add(Me.radSiyoOff)
        Me.pnlKobetu2.Controls.Add(Me.Label22)
        Me.pnlKobetu2.Controls.Add(Me.cboZaikoYouhi)
        Me.pnlKobetu2.Controls.Add(Me.Label36)
        Me.pnlKobetu2.Controls.Add(Me.txtSoukoCd)
        Me.pnlKobetu2.Controls.Add(Me.lblSoukoRm)
        Me.pnlKobetu2.Controls.Add(Me.Label28)
        Me.pnlKobetu2.Controls.Add(Me.Panel7)
        Me.pnlKobetu2.Controls.Add(Me.Label12)
        Me.pnlKobetu2.Controls.Add(Me.cboTanaHou)
        Me.pnlKobetu2.Controls.Add(Me.Label13)
        Me.pnlKobetu2.Controls.Add(Me.cboGenkaHou)
        Me.pnlKobetu2.Controls.Add(Me.Label15)
        Me.pnlKobetu2.Controls.Add(Me.txtLeadTime)
        Me.pnlKobetu2.Controls.Add(Me.Label16)
        Me.pnlKobetu2.Controls.Add(Me.txtHatuLotto)
        Me.Panel7.Controls.Add(Me.radLotFl_Normal)
        Me.Panel7.Controls.Add(Me.radLotFl_Lot)
        Me.pnlKobetu3.Controls.Add(Me.Label30)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlKobetu3.Controls.Add(Me.Label29)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlKobetu3.Controls.Add(Me.Label21)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlKobetu3.Controls.Add(Me.Label31)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlKobetu3.Controls.Add(Me.Label32)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlKobetu3.Controls.Add(Me.Label10)
        Me.pnlKobetu3.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlKobetu3.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlKobetu3.Controls.Add(Me.lblHinKbn1)
        Me.pnlKobetu3.Controls.Add(Me.txtHinKbn1)
        Me.pnlKobetu3.Controls.Add(Me.lblHinKbn2)
        Me.pnlKobetu3.Controls.Add(Me.txtHinKbn2)
        Me.pnlKobetu3.Controls.Add(Me.lblHinKbn3)
        Me.pnlKobetu3.Controls.Add(Me.txtHinKbn3)
        Me.pnlKobetu3.Controls.Add(Me.lblHinKbn4)
        Me.pnlKobetu3.Controls.Add(Me.txtHinKbn4)
        Me.pnlKobetu3.Controls.Add(Me.lblHinKbn5)
        Me.pnlKobetu3.Controls.Add(Me.txtHinKbn5)
        Me.pnlKobetu5.Controls.Add(Me.Label5)
        Me.pnlKobetu5.Controls.Add(Me.cboKazeiUricd)
        Me.pnlKobetu5.Controls.Add(Me.Label23)
        Me.pnlKobetu5.Controls.Add(Me.cboKazeiSircd)
        Me.pnlKobetu5.Controls.Add(Me.Label33)
        Me.pnlKobetu5.Controls.Add(Me.cboKngHsuFl)
        Me.pnlKobetu5.Controls.Add(Me.Label45)
        Me.pnlKobetu5.Controls.Add(Me.cboKakerituYouhi)
        Me.pnlKobetu5.Controls.Add(Me.lblTankaFl)
        Me.pnlKobetu5.Controls.Add(Me.cboTankaFl)
        Me.pnlKobetu5.Controls.Add(Me.lblGenTankaFl)
        Me.pnlKobetu5.Controls.Add(Me.cboGenTankaFl)
        Me.pnlKobetu5.Controls.Add(Me.lblZaiTankaFl)
        Me.pnlKobetu5.Controls.Add(Me.cboZaiTankaFl)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.Label53)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtBugyoKariKmk)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtYayoiKariKmk)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtDaijinKariKmk)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.chkKariHjoFl)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.Label61)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtBugyoKariHjo)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtYayoiKariHjo)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtDaijinKariHjo)
        Me.pnlKobetu7.Controls.Add(Me.Label35)
        Me.pnlKobetu7.Controls.Add(Me.txtTaniJur)
        Me.pnlKobetu7.Controls.Add(Me.Label38)
        Me.pnlKobetu7.Controls.Add(Me.cboJurTaniNm)
        Me.pnlKobetu7.Controls.Add(Me.Label48)
        Me.pnlKobetu7.Controls.Add(Me.txtHiriSur)
        Me.pnlKobetu7.Controls.Add(Me.Label37)
        Me.pnlKobetu7.Controls.Add(Me.cboCaseTaniNm)
        Me.pnlKobetu7.Controls.Add(Me.Label47)
        Me.pnlKobetu7.Controls.Add(Me.txtTokskCd)
        Me.pnlKobetu7.Controls.Add(Me.lblTokskRm)
        Me.pnlKobetu7.Controls.Add(Me.Label49)
        Me.pnlKobetu7.Controls.Add(Me.txtSirskCd)
        Me.pnlKobetu7.Controls.Add(Me.lblSirskRm)
        Me.pnlKobetu8.Controls.Add(Me.Label52)
        Me.pnlKobetu8.Controls.Add(Me.txtBikou)
        Me.pnlKobetu8.Controls.Add(Me.Label54)
        Me.pnlKobetu8.Controls.Add(Me.txtBikou2)
        Me.pnlKobetu8.Controls.Add(Me.Label40)
        Me.pnlKobetu8.Controls.Add(Me.txtBikou3)
        Me.pnlKobetu6.Controls.Add(Me.Label11)
        Me.pnlKobetu6.Controls.Add(Me.Label72)
        Me.pnlKobetu6.Controls.Add(Me.Label71)
        Me.pnlKobetu6.Controls.Add(Me.lblCaseTanka)
        Me.pnlKobetu6.Controls.Add(Me.lblCaseNuki)
        Me.pnlKobetu6.Controls.Add(Me.lblCaseKomi)
        Me.pnlKobetu6.Controls.Add(Me.lblJurTanka)
        Me.pnlKobetu6.Controls.Add(Me.Label59)
        Me.pnlKobetu6.Controls.Add(Me.Label60)
        Me.pnlKobetu6.Controls.Add(Me.Label70)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenCaseTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurHgenTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.Label69)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriCaseTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriCaseTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurHuriTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurHuriTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.Label67)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk1_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk1_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk1_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk1_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label73)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk2_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk2_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk2_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk2_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label34)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk3_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk3_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk3_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk3_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label20)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk4_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtCaseUriTnk4_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk4_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurUriTnk4_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label58)
        Me.pnlKobetu6.Controls.Add(Me.txtHsirTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHsirTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtJurHsirTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtJurHsirTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.Label57)
        Me.pnlKobetu6.Controls.Add(Me.txtZaikoTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtZaikoCaseTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtZaikoJurTnkNuki)
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Location = New System.Drawing.Point(128, 170)
        Me.txtHinKbn1.Size = New System.Drawing.Size(40, 21)
        Me.txtHinKbn1.TabIndex = 6
        Me.txtHinKbn1.MaxLength = 1
        '
        'Panel2
        '
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(1000, 38)
        Me.Panel2.TabIndex = 1
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        '
        'Label6
        '
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Size = New System.Drawing.Size(114, 23)
        Me.Label6.Text = "品名"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New System.Drawing.Point(8, 62)
        Me.Label4.Size = New System.Drawing.Size(114, 23)
        Me.Label4.Text = "カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.Name = "Label43"
        Me.Label43.Location = New System.Drawing.Point(8, 89)
        Me.Label43.Size = New System.Drawing.Size(114, 23)
        Me.Label43.Text = "略名"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Name = "Label9"
        Me.Label9.Location = New System.Drawing.Point(8, 116)
        Me.Label9.Size = New System.Drawing.Size(114, 23)
        Me.Label9.Text = "単位"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.Location = New System.Drawing.Point(8, 143)
        Me.Label7.Size = New System.Drawing.Size(114, 23)
        Me.Label7.Text = "事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New System.Drawing.Point(8, 170)
        Me.Label14.Size = New System.Drawing.Size(114, 23)
        Me.Label14.Text = "使用区分"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Name = "Label27"
        Me.Label27.Location = New System.Drawing.Point(8, 197)
        Me.Label27.Size = New System.Drawing.Size(114, 23)
        Me.Label27.Text = "構成"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New System.Drawing.Point(8, 8)
        Me.Label22.Size = New System.Drawing.Size(114, 23)
        Me.Label22.Text = "在庫管理"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn5
        '
        Me.lblHinKbn5.Name = "lblHinKbn5"
        Me.lblHinKbn5.Location = New System.Drawing.Point(8, 278)
        Me.lblHinKbn5.Size = New System.Drawing.Size(114, 23)
        Me.lblHinKbn5.Text = ""
        Me.lblHinKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn4
        '
        Me.lblHinKbn4.Name = "lblHinKbn4"
        Me.lblHinKbn4.Location = New System.Drawing.Point(8, 251)
        Me.lblHinKbn4.Size = New System.Drawing.Size(114, 23)
        Me.lblHinKbn4.Text = ""
        Me.lblHinKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn3
        '
        Me.lblHinKbn3.Name = "lblHinKbn3"
        Me.lblHinKbn3.Location = New System.Drawing.Point(8, 224)
        Me.lblHinKbn3.Size = New System.Drawing.Size(114, 23)
        Me.lblHinKbn3.Text = ""
        Me.lblHinKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn2
        '
        Me.lblHinKbn2.Name = "lblHinKbn2"
        Me.lblHinKbn2.Location = New System.Drawing.Point(8, 197)
        Me.lblHinKbn2.Size = New System.Drawing.Size(114, 23)
        Me.lblHinKbn2.Text = ""
        Me.lblHinKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn1
        '
        Me.lblHinKbn1.Name = "lblHinKbn1"
        Me.lblHinKbn1.Location = New System.Drawing.Point(8, 170)
        Me.lblHinKbn1.Size = New System.Drawing.Size(114, 23)
        Me.lblHinKbn1.Text = ""
        Me.lblHinKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Name = "Label36"
        Me.Label36.Location = New System.Drawing.Point(8, 35)
        Me.Label36.Size = New System.Drawing.Size(114, 23)
        Me.Label36.Text = "倉庫"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New System.Drawing.Point(8, 62)
        Me.Label28.Size = New System.Drawing.Size(114, 23)
        Me.Label28.Text = "ロット区分"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New System.Drawing.Point(8, 89)
        Me.Label12.Size = New System.Drawing.Size(114, 23)
        Me.Label12.Text = "棚卸評価法"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New System.Drawing.Point(8, 116)
        Me.Label13.Size = New System.Drawing.Size(114, 23)
        Me.Label13.Text = "売上原価計算法"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKikakuTitle
        '
        Me.lblKikakuTitle.Name = "lblKikakuTitle"
        Me.lblKikakuTitle.Location = New System.Drawing.Point(8, 35)
        Me.lblKikakuTitle.Size = New System.Drawing.Size(114, 23)
        Me.lblKikakuTitle.Text = "規格"
        Me.lblKikakuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranNum
        '
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranNum.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranNum.TabIndex = 5
        Me.txtItiranNum.Visible = False
        '
        'txtItiranDate
        '
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDate.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranDate.TabIndex = 6
        Me.txtItiranDate.Visible = False
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranCombo.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranCombo.TabIndex = 7
        Me.cboItiranCombo.Visible = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        '
        'Label15
        '
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New System.Drawing.Point(8, 143)
        Me.Label15.Size = New System.Drawing.Size(114, 23)
        Me.Label15.Text = "リードタイム"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New System.Drawing.Point(8, 170)
        Me.Label16.Size = New System.Drawing.Size(114, 23)
        Me.Label16.Text = "発注ロット"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLeadTime
        '
        Me.txtLeadTime.Name = "txtLeadTime"
        Me.txtLeadTime.Location = New System.Drawing.Point(128, 143)
        Me.txtLeadTime.Size = New System.Drawing.Size(100, 21)
        Me.txtLeadTime.TabIndex = 5
        '
        'txtHiriSur
        '
        Me.txtHiriSur.Name = "txtHiriSur"
        Me.txtHiriSur.Location = New System.Drawing.Point(128, 62)
        Me.txtHiriSur.Size = New System.Drawing.Size(100, 21)
        Me.txtHiriSur.TabIndex = 2
        '
        'cboKazeiUricd
        '
        Me.cboKazeiUricd.Name = "cboKazeiUricd"
        Me.cboKazeiUricd.Location = New System.Drawing.Point(128, 8)
        Me.cboKazeiUricd.Size = New System.Drawing.Size(160, 21)
        Me.cboKazeiUricd.TabIndex = 0
        Me.cboKazeiUricd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiUricd.ListHeaderPane.Visible = False
        '
        'cboHinSyuCdJyu
        '
        Me.cboHinSyuCdJyu.Name = "cboHinSyuCdJyu"
        Me.cboHinSyuCdJyu.ListHeaderPane.Visible = False
        Me.cboHinSyuCdJyu.Visible = False
        '
        'Label30
        '
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New System.Drawing.Point(8, 8)
        Me.Label30.Size = New System.Drawing.Size(114, 23)
        Me.Label30.Text = "商品分類1"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHinSyuCdSir
        '
        Me.cboHinSyuCdSir.Name = "cboHinSyuCdSir"
        Me.cboHinSyuCdSir.ListHeaderPane.Visible = False
        Me.cboHinSyuCdSir.Visible = False
        '
        'Label29
        '
        Me.Label29.Name = "Label29"
        Me.Label29.Location = New System.Drawing.Point(8, 35)
        Me.Label29.Size = New System.Drawing.Size(114, 23)
        Me.Label29.Text = "商品分類2"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHinSyuCdHtu
        '
        Me.cboHinSyuCdHtu.Name = "cboHinSyuCdHtu"
        Me.cboHinSyuCdHtu.ListHeaderPane.Visible = False
        Me.cboHinSyuCdHtu.Visible = False
        '
        'cboKazeiSircd
        '
        Me.cboKazeiSircd.Name = "cboKazeiSircd"
        Me.cboKazeiSircd.Location = New System.Drawing.Point(128, 35)
        Me.cboKazeiSircd.Size = New System.Drawing.Size(160, 21)
        Me.cboKazeiSircd.TabIndex = 1
        Me.cboKazeiSircd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiSircd.ListHeaderPane.Visible = False
        '
        'Label21
        '
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New System.Drawing.Point(8, 62)
        Me.Label21.Size = New System.Drawing.Size(114, 23)
        Me.Label21.Text = "商品分類3"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboHinSyuCdUri
        '
        Me.cboHinSyuCdUri.Name = "cboHinSyuCdUri"
        Me.cboHinSyuCdUri.ListHeaderPane.Visible = False
        Me.cboHinSyuCdUri.Visible = False
        '
        'Label31
        '
        Me.Label31.Name = "Label31"
        Me.Label31.Location = New System.Drawing.Point(8, 89)
        Me.Label31.Size = New System.Drawing.Size(114, 23)
        Me.Label31.Text = "商品分類4"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Location = New System.Drawing.Point(128, 62)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(160, 21)
        Me.cboKngHsuFl.TabIndex = 2
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        '
        'cboHinSyuCdNsk
        '
        Me.cboHinSyuCdNsk.Name = "cboHinSyuCdNsk"
        Me.cboHinSyuCdNsk.ListHeaderPane.Visible = False
        Me.cboHinSyuCdNsk.Visible = False
        '
        'Label32
        '
        Me.Label32.Name = "Label32"
        Me.Label32.Location = New System.Drawing.Point(8, 116)
        Me.Label32.Size = New System.Drawing.Size(114, 23)
        Me.Label32.Text = "商品分類5"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKakerituYouhi
        '
        Me.cboKakerituYouhi.Name = "cboKakerituYouhi"
        Me.cboKakerituYouhi.Location = New System.Drawing.Point(128, 89)
        Me.cboKakerituYouhi.Size = New System.Drawing.Size(160, 21)
        Me.cboKakerituYouhi.TabIndex = 3
        Me.cboKakerituYouhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKakerituYouhi.ListHeaderPane.Visible = False
        '
        'Label10
        '
        Me.Label10.Name = "Label10"
        Me.Label10.Location = New System.Drawing.Point(8, 143)
        Me.Label10.Size = New System.Drawing.Size(114, 23)
        Me.Label10.Text = "商品分類6"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboZaikoYouhi
        '
        Me.cboZaikoYouhi.Name = "cboZaikoYouhi"
        Me.cboZaikoYouhi.Location = New System.Drawing.Point(128, 8)
        Me.cboZaikoYouhi.Size = New System.Drawing.Size(160, 21)
        Me.cboZaikoYouhi.TabIndex = 0
        Me.cboZaikoYouhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZaikoYouhi.ListHeaderPane.Visible = False
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Size = New System.Drawing.Size(114, 23)
        Me.Label5.Text = "課税区分売上"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTanaHou
        '
        Me.cboTanaHou.Name = "cboTanaHou"
        Me.cboTanaHou.Location = New System.Drawing.Point(128, 89)
        Me.cboTanaHou.Size = New System.Drawing.Size(160, 21)
        Me.cboTanaHou.TabIndex = 3
        Me.cboTanaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanaHou.ListHeaderPane.Visible = False
        '
        'Label23
        '
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New System.Drawing.Point(8, 35)
        Me.Label23.Size = New System.Drawing.Size(114, 23)
        Me.Label23.Text = "課税区分仕入"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTankaFl
        '
        Me.cboTankaFl.Name = "cboTankaFl"
        Me.cboTankaFl.Location = New System.Drawing.Point(128, 116)
        Me.cboTankaFl.Size = New System.Drawing.Size(160, 21)
        Me.cboTankaFl.TabIndex = 4
        Me.cboTankaFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTankaFl.ListHeaderPane.Visible = False
        '
        'lblTankaFl
        '
        Me.lblTankaFl.Name = "lblTankaFl"
        Me.lblTankaFl.Location = New System.Drawing.Point(8, 116)
        Me.lblTankaFl.Size = New System.Drawing.Size(114, 23)
        Me.lblTankaFl.Text = "売上単価区分"
        Me.lblTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboGenkaHou
        '
        Me.cboGenkaHou.Name = "cboGenkaHou"
        Me.cboGenkaHou.Location = New System.Drawing.Point(128, 116)
        Me.cboGenkaHou.Size = New System.Drawing.Size(160, 21)
        Me.cboGenkaHou.TabIndex = 4
        Me.cboGenkaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkaHou.ListHeaderPane.Visible = False
        '
        'Label33
        '
        Me.Label33.Name = "Label33"
        Me.Label33.Location = New System.Drawing.Point(8, 62)
        Me.Label33.Size = New System.Drawing.Size(114, 23)
        Me.Label33.Text = "金額端数区分"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Name = "Label45"
        Me.Label45.Location = New System.Drawing.Point(8, 89)
        Me.Label45.Size = New System.Drawing.Size(114, 23)
        Me.Label45.Text = "掛率使用"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHgenTnkNuki
        '
        Me.txtHgenTnkNuki.Name = "txtHgenTnkNuki"
        Me.txtHgenTnkNuki.Location = New System.Drawing.Point(130, 50)
        Me.txtHgenTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtHgenTnkNuki.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New System.Drawing.Point(130, 2)
        Me.Label11.Size = New System.Drawing.Size(192, 23)
        Me.Label11.Text = "単価"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.Visible = False
        '
        'txtHsirTnkKomi
        '
        Me.txtHsirTnkKomi.Name = "txtHsirTnkKomi"
        Me.txtHsirTnkKomi.Location = New System.Drawing.Point(226, 206)
        Me.txtHsirTnkKomi.Size = New System.Drawing.Size(92, 21)
        Me.txtHsirTnkKomi.TabIndex = 34
        '
        'txtUriTnk4_Komi
        '
        Me.txtUriTnk4_Komi.Name = "txtUriTnk4_Komi"
        Me.txtUriTnk4_Komi.Location = New System.Drawing.Point(226, 180)
        Me.txtUriTnk4_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk4_Komi.TabIndex = 28
        '
        'txtUriTnk3_Komi
        '
        Me.txtUriTnk3_Komi.Name = "txtUriTnk3_Komi"
        Me.txtUriTnk3_Komi.Location = New System.Drawing.Point(226, 154)
        Me.txtUriTnk3_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk3_Komi.TabIndex = 22
        '
        'txtUriTnk2_Komi
        '
        Me.txtUriTnk2_Komi.Name = "txtUriTnk2_Komi"
        Me.txtUriTnk2_Komi.Location = New System.Drawing.Point(226, 128)
        Me.txtUriTnk2_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk2_Komi.TabIndex = 16
        '
        'txtUriTnk1_Komi
        '
        Me.txtUriTnk1_Komi.Name = "txtUriTnk1_Komi"
        Me.txtUriTnk1_Komi.Location = New System.Drawing.Point(226, 102)
        Me.txtUriTnk1_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk1_Komi.TabIndex = 10
        '
        'txtHuriCaseTnkKomi
        '
        Me.txtHuriCaseTnkKomi.Name = "txtHuriCaseTnkKomi"
        Me.txtHuriCaseTnkKomi.Location = New System.Drawing.Point(438, 76)
        Me.txtHuriCaseTnkKomi.Size = New System.Drawing.Size(92, 21)
        Me.txtHuriCaseTnkKomi.TabIndex = 6
        '
        'txtHuriTnkKomi
        '
        Me.txtHuriTnkKomi.Name = "txtHuriTnkKomi"
        Me.txtHuriTnkKomi.Location = New System.Drawing.Point(226, 76)
        Me.txtHuriTnkKomi.Size = New System.Drawing.Size(92, 21)
        Me.txtHuriTnkKomi.TabIndex = 4
        '
        'txtHsirTnkNuki
        '
        Me.txtHsirTnkNuki.Name = "txtHsirTnkNuki"
        Me.txtHsirTnkNuki.Location = New System.Drawing.Point(130, 206)
        Me.txtHsirTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtHsirTnkNuki.TabIndex = 33
        '
        'txtUriTnk4_Nuki
        '
        Me.txtUriTnk4_Nuki.Name = "txtUriTnk4_Nuki"
        Me.txtUriTnk4_Nuki.Location = New System.Drawing.Point(130, 180)
        Me.txtUriTnk4_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk4_Nuki.TabIndex = 27
        '
        'txtUriTnk3_Nuki
        '
        Me.txtUriTnk3_Nuki.Name = "txtUriTnk3_Nuki"
        Me.txtUriTnk3_Nuki.Location = New System.Drawing.Point(130, 154)
        Me.txtUriTnk3_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk3_Nuki.TabIndex = 21
        '
        'txtUriTnk2_Nuki
        '
        Me.txtUriTnk2_Nuki.Name = "txtUriTnk2_Nuki"
        Me.txtUriTnk2_Nuki.Location = New System.Drawing.Point(130, 128)
        Me.txtUriTnk2_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk2_Nuki.TabIndex = 15
        '
        'txtUriTnk1_Nuki
        '
        Me.txtUriTnk1_Nuki.Name = "txtUriTnk1_Nuki"
        Me.txtUriTnk1_Nuki.Location = New System.Drawing.Point(130, 102)
        Me.txtUriTnk1_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtUriTnk1_Nuki.TabIndex = 9
        '
        'txtHuriCaseTnkNuki
        '
        Me.txtHuriCaseTnkNuki.Name = "txtHuriCaseTnkNuki"
        Me.txtHuriCaseTnkNuki.Location = New System.Drawing.Point(342, 76)
        Me.txtHuriCaseTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtHuriCaseTnkNuki.TabIndex = 5
        '
        'txtHuriTnkNuki
        '
        Me.txtHuriTnkNuki.Name = "txtHuriTnkNuki"
        Me.txtHuriTnkNuki.Location = New System.Drawing.Point(130, 76)
        Me.txtHuriTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtHuriTnkNuki.TabIndex = 3
        '
        'txtHgenCaseTnkNuki
        '
        Me.txtHgenCaseTnkNuki.Name = "txtHgenCaseTnkNuki"
        Me.txtHgenCaseTnkNuki.Location = New System.Drawing.Point(342, 50)
        Me.txtHgenCaseTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtHgenCaseTnkNuki.TabIndex = 1
        '
        'Label72
        '
        Me.Label72.Name = "Label72"
        Me.Label72.Location = New System.Drawing.Point(130, 24)
        Me.Label72.Size = New System.Drawing.Size(92, 23)
        Me.Label72.Text = "税抜"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label71
        '
        Me.Label71.Name = "Label71"
        Me.Label71.Location = New System.Drawing.Point(226, 24)
        Me.Label71.Size = New System.Drawing.Size(92, 23)
        Me.Label71.Text = "税込"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Name = "Label70"
        Me.Label70.Location = New System.Drawing.Point(8, 50)
        Me.Label70.Size = New System.Drawing.Size(116, 23)
        Me.Label70.Text = "標準原価"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label69
        '
        Me.Label69.Name = "Label69"
        Me.Label69.Location = New System.Drawing.Point(8, 76)
        Me.Label69.Size = New System.Drawing.Size(116, 23)
        Me.Label69.Text = "標準売上"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.Name = "Label67"
        Me.Label67.Location = New System.Drawing.Point(8, 102)
        Me.Label67.Size = New System.Drawing.Size(116, 23)
        Me.Label67.Text = "売上単価1"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.Name = "Label73"
        Me.Label73.Location = New System.Drawing.Point(8, 128)
        Me.Label73.Size = New System.Drawing.Size(116, 23)
        Me.Label73.Text = "売上単価2"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskCd
        '
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.Location = New System.Drawing.Point(128, 143)
        Me.txtSirskCd.Size = New System.Drawing.Size(110, 21)
        Me.txtSirskCd.TabIndex = 5
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        '
        'lblSirskRm
        '
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Location = New System.Drawing.Point(244, 143)
        Me.lblSirskRm.Size = New System.Drawing.Size(200, 23)
        Me.lblSirskRm.Text = ""
        Me.lblSirskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.Location = New System.Drawing.Point(128, 116)
        Me.txtTokskCd.Size = New System.Drawing.Size(110, 21)
        Me.txtTokskCd.TabIndex = 4
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        '
        'lblTokskRm
        '
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Location = New System.Drawing.Point(244, 116)
        Me.lblTokskRm.Size = New System.Drawing.Size(200, 23)
        Me.lblTokskRm.Text = ""
        Me.lblTokskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Name = "Label34"
        Me.Label34.Location = New System.Drawing.Point(8, 154)
        Me.Label34.Size = New System.Drawing.Size(116, 23)
        Me.Label34.Text = "売上単価3"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New System.Drawing.Point(8, 180)
        Me.Label20.Size = New System.Drawing.Size(116, 23)
        Me.Label20.Text = "売上単価4"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTaniJur
        '
        Me.txtTaniJur.Name = "txtTaniJur"
        Me.txtTaniJur.Location = New System.Drawing.Point(128, 8)
        Me.txtTaniJur.Size = New System.Drawing.Size(100, 21)
        Me.txtTaniJur.TabIndex = 0
        '
        'txtFindHinBnrCd1
        '
        Me.txtFindHinBnrCd1.Name = "txtFindHinBnrCd1"
        Me.txtFindHinBnrCd1.Location = New System.Drawing.Point(110, 20)
        Me.txtFindHinBnrCd1.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd1.TabIndex = 0
        Me.txtFindHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        '
        'lblItiranHinBnr1
        '
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(8, 20)
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Location = New System.Drawing.Point(305, 6)
        Me.Panel3.Size = New System.Drawing.Size(250, 25)
        Me.Panel3.TabIndex = 1
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Location = New System.Drawing.Point(8, 34)
        Me.btnJokenSyosai.Size = New System.Drawing.Size(110, 28)
        Me.btnJokenSyosai.Text = "詳細条件"
        Me.btnJokenSyosai.TabIndex = 4
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 66)
        Me.pnlItiranJoken.Size = New System.Drawing.Size(980, 124)
        Me.pnlItiranJoken.TabIndex = 5
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Location = New System.Drawing.Point(8, 0)
        Me.grpJokenSyosai.Size = New System.Drawing.Size(960, 122)
        Me.grpJokenSyosai.Text = "詳細条件"
        Me.grpJokenSyosai.TabIndex = 0
        '
        'txtFindHinBnrCd6
        '
        Me.txtFindHinBnrCd6.Name = "txtFindHinBnrCd6"
        Me.txtFindHinBnrCd6.Location = New System.Drawing.Point(360, 72)
        Me.txtFindHinBnrCd6.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd6.TabIndex = 5
        Me.txtFindHinBnrCd6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr6
        '
        'txtFindHinBnrCd5
        '
        Me.txtFindHinBnrCd5.Name = "txtFindHinBnrCd5"
        Me.txtFindHinBnrCd5.Location = New System.Drawing.Point(360, 46)
        Me.txtFindHinBnrCd5.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd5.TabIndex = 4
        Me.txtFindHinBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr5
        '
        'txtFindHinBnrCd4
        '
        Me.txtFindHinBnrCd4.Name = "txtFindHinBnrCd4"
        Me.txtFindHinBnrCd4.Location = New System.Drawing.Point(360, 20)
        Me.txtFindHinBnrCd4.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd4.TabIndex = 3
        Me.txtFindHinBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr4
        '
        'txtFindHinBnrCd3
        '
        Me.txtFindHinBnrCd3.Name = "txtFindHinBnrCd3"
        Me.txtFindHinBnrCd3.Location = New System.Drawing.Point(110, 72)
        Me.txtFindHinBnrCd3.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd3.TabIndex = 2
        Me.txtFindHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        '
        'txtFindHinBnrCd2
        '
        Me.txtFindHinBnrCd2.Name = "txtFindHinBnrCd2"
        Me.txtFindHinBnrCd2.Location = New System.Drawing.Point(110, 46)
        Me.txtFindHinBnrCd2.Size = New System.Drawing.Size(110, 21)
        Me.txtFindHinBnrCd2.TabIndex = 1
        Me.txtFindHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        '
        'lblItiranHinBnr6
        '
        Me.lblItiranHinBnr6.Name = "lblItiranHinBnr6"
        Me.lblItiranHinBnr6.Location = New System.Drawing.Point(258, 72)
        Me.lblItiranHinBnr6.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr5
        '
        Me.lblItiranHinBnr5.Name = "lblItiranHinBnr5"
        Me.lblItiranHinBnr5.Location = New System.Drawing.Point(258, 46)
        Me.lblItiranHinBnr5.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr4
        '
        Me.lblItiranHinBnr4.Name = "lblItiranHinBnr4"
        Me.lblItiranHinBnr4.Location = New System.Drawing.Point(258, 20)
        Me.lblItiranHinBnr4.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr3
        '
        Me.lblItiranHinBnr3.Name = "lblItiranHinBnr3"
        Me.lblItiranHinBnr3.Location = New System.Drawing.Point(8, 72)
        Me.lblItiranHinBnr3.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblItiranHinBnr2
        '
        Me.lblItiranHinBnr2.Name = "lblItiranHinBnr2"
        Me.lblItiranHinBnr2.Location = New System.Drawing.Point(8, 46)
        Me.lblItiranHinBnr2.Size = New System.Drawing.Size(100, 23)
        Me.lblItiranHinBnr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFindSoukoCd
        '
        Me.txtFindSoukoCd.Name = "txtFindSoukoCd"
        Me.txtFindSoukoCd.Location = New System.Drawing.Point(580, 45)
        Me.txtFindSoukoCd.Size = New System.Drawing.Size(110, 21)
        Me.txtFindSoukoCd.TabIndex = 7
        Me.txtFindSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        '
        'txtFindSirskCd
        '
        Me.txtFindSirskCd.Name = "txtFindSirskCd"
        Me.txtFindSirskCd.Location = New System.Drawing.Point(580, 20)
        Me.txtFindSirskCd.Size = New System.Drawing.Size(110, 21)
        Me.txtFindSirskCd.TabIndex = 6
        Me.txtFindSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        '
        'Label63
        '
        Me.Label63.Name = "Label63"
        Me.Label63.Location = New System.Drawing.Point(508, 45)
        Me.Label63.Size = New System.Drawing.Size(70, 23)
        Me.Label63.Text = "倉庫"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Name = "Label62"
        Me.Label62.Location = New System.Drawing.Point(508, 20)
        Me.Label62.Size = New System.Drawing.Size(70, 23)
        Me.Label62.Text = "仕入先"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Location = New System.Drawing.Point(770, 43)
        Me.Panel5.Size = New System.Drawing.Size(185, 24)
        Me.Panel5.TabIndex = 10
        '
        'chkFindKoseiIppan
        '
        Me.chkFindKoseiIppan.Name = "chkFindKoseiIppan"
        Me.chkFindKoseiIppan.Location = New System.Drawing.Point(0, 0)
        Me.chkFindKoseiIppan.Size = New System.Drawing.Size(90, 23)
        Me.chkFindKoseiIppan.Text = "一般"
        Me.chkFindKoseiIppan.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Location = New System.Drawing.Point(770, 18)
        Me.Panel4.Size = New System.Drawing.Size(185, 24)
        Me.Panel4.TabIndex = 9
        '
        'chkFindZaikoHi
        '
        Me.chkFindZaikoHi.Name = "chkFindZaikoHi"
        Me.chkFindZaikoHi.Location = New System.Drawing.Point(92, 0)
        Me.chkFindZaikoHi.Size = New System.Drawing.Size(90, 23)
        Me.chkFindZaikoHi.Text = "不要"
        Me.chkFindZaikoHi.TabIndex = 1
        '
        'chkFindZaikoYou
        '
        Me.chkFindZaikoYou.Name = "chkFindZaikoYou"
        Me.chkFindZaikoYou.Location = New System.Drawing.Point(0, 0)
        Me.chkFindZaikoYou.Size = New System.Drawing.Size(90, 23)
        Me.chkFindZaikoYou.Text = "必要"
        Me.chkFindZaikoYou.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New System.Drawing.Point(700, 20)
        Me.Label26.Size = New System.Drawing.Size(70, 23)
        Me.Label26.Text = "在庫管理"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.Name = "Label68"
        Me.Label68.Location = New System.Drawing.Point(700, 44)
        Me.Label68.Size = New System.Drawing.Size(70, 23)
        Me.Label68.Text = "構成"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFindKoseiKansei
        '
        Me.chkFindKoseiKansei.Name = "chkFindKoseiKansei"
        Me.chkFindKoseiKansei.Location = New System.Drawing.Point(92, 0)
        Me.chkFindKoseiKansei.Size = New System.Drawing.Size(90, 23)
        Me.chkFindKoseiKansei.Text = "完成/ｾｯﾄ"
        Me.chkFindKoseiKansei.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Location = New System.Drawing.Point(770, 68)
        Me.Panel6.Size = New System.Drawing.Size(185, 24)
        Me.Panel6.TabIndex = 11
        '
        'chkFindSiyoOff
        '
        Me.chkFindSiyoOff.Name = "chkFindSiyoOff"
        Me.chkFindSiyoOff.Location = New System.Drawing.Point(92, 0)
        Me.chkFindSiyoOff.Size = New System.Drawing.Size(90, 23)
        Me.chkFindSiyoOff.Text = "使用しない"
        Me.chkFindSiyoOff.TabIndex = 1
        '
        'chkFindSiyoOn
        '
        Me.chkFindSiyoOn.Name = "chkFindSiyoOn"
        Me.chkFindSiyoOn.Location = New System.Drawing.Point(0, 0)
        Me.chkFindSiyoOn.Size = New System.Drawing.Size(90, 23)
        Me.chkFindSiyoOn.Text = "使用する"
        Me.chkFindSiyoOn.TabIndex = 0
        '
        'Label56
        '
        Me.Label56.Name = "Label56"
        Me.Label56.Location = New System.Drawing.Point(700, 69)
        Me.Label56.Size = New System.Drawing.Size(70, 23)
        Me.Label56.Text = "使用区分"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFindTukaCd
        '
        Me.txtFindTukaCd.Name = "txtFindTukaCd"
        Me.txtFindTukaCd.Location = New System.Drawing.Point(580, 70)
        Me.txtFindTukaCd.Size = New System.Drawing.Size(110, 21)
        Me.txtFindTukaCd.TabIndex = 8
        Me.txtFindTukaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tuka
        '
        'Label44
        '
        Me.Label44.Name = "Label44"
        Me.Label44.Location = New System.Drawing.Point(508, 70)
        Me.Label44.Size = New System.Drawing.Size(70, 23)
        Me.Label44.Text = "通貨"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Location = New System.Drawing.Point(128, 62)
        Me.Panel7.Size = New System.Drawing.Size(100, 21)
        Me.Panel7.TabIndex = 2
        Me.Panel7.Size = New System.Drawing.Size(200, 23)
        '
        'radLotFl_Normal
        '
        Me.radLotFl_Normal.Name = "radLotFl_Normal"
        Me.radLotFl_Normal.Location = New System.Drawing.Point(0, 0)
        Me.radLotFl_Normal.Size = New System.Drawing.Size(95, 23)
        Me.radLotFl_Normal.Text = "通常"
        Me.radLotFl_Normal.TabIndex = 0
        '
        'radLotFl_Lot
        '
        Me.radLotFl_Lot.Name = "radLotFl_Lot"
        Me.radLotFl_Lot.Location = New System.Drawing.Point(100, 0)
        Me.radLotFl_Lot.Size = New System.Drawing.Size(95, 23)
        Me.radLotFl_Lot.Text = "ロット"
        Me.radLotFl_Lot.TabIndex = 1
        '
        'Label51
        '
        Me.Label51.Name = "Label51"
        Me.Label51.Visible = False
        '
        'Panel9
        '
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Location = New System.Drawing.Point(770, 93)
        Me.Panel9.Size = New System.Drawing.Size(185, 24)
        Me.Panel9.TabIndex = 12
        '
        'chkFindLotFl_Lot
        '
        Me.chkFindLotFl_Lot.Name = "chkFindLotFl_Lot"
        Me.chkFindLotFl_Lot.Location = New System.Drawing.Point(92, 0)
        Me.chkFindLotFl_Lot.Size = New System.Drawing.Size(90, 23)
        Me.chkFindLotFl_Lot.Text = "ロット"
        Me.chkFindLotFl_Lot.TabIndex = 1
        '
        'chkFindLotFl_Normal
        '
        Me.chkFindLotFl_Normal.Name = "chkFindLotFl_Normal"
        Me.chkFindLotFl_Normal.Location = New System.Drawing.Point(0, 0)
        Me.chkFindLotFl_Normal.Size = New System.Drawing.Size(90, 23)
        Me.chkFindLotFl_Normal.Text = "通常"
        Me.chkFindLotFl_Normal.TabIndex = 0
        '
        'Label55
        '
        Me.Label55.Name = "Label55"
        Me.Label55.Location = New System.Drawing.Point(700, 94)
        Me.Label55.Size = New System.Drawing.Size(70, 23)
        Me.Label55.Text = "ロット区分"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.Name = "Label57"
        Me.Label57.Location = New System.Drawing.Point(8, 232)
        Me.Label57.Size = New System.Drawing.Size(116, 23)
        Me.Label57.Text = "在庫単価"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZaikoCaseTnkNuki
        '
        Me.txtZaikoCaseTnkNuki.Name = "txtZaikoCaseTnkNuki"
        Me.txtZaikoCaseTnkNuki.Location = New System.Drawing.Point(342, 232)
        Me.txtZaikoCaseTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtZaikoCaseTnkNuki.TabIndex = 38
        '
        'txtZaikoTnkNuki
        '
        Me.txtZaikoTnkNuki.Name = "txtZaikoTnkNuki"
        Me.txtZaikoTnkNuki.Location = New System.Drawing.Point(130, 232)
        Me.txtZaikoTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtZaikoTnkNuki.TabIndex = 37
        '
        'cboCaseTaniNm
        '
        Me.cboCaseTaniNm.Name = "cboCaseTaniNm"
        Me.cboCaseTaniNm.Location = New System.Drawing.Point(128, 89)
        Me.cboCaseTaniNm.Size = New System.Drawing.Size(100, 21)
        Me.cboCaseTaniNm.TabIndex = 3
        Me.cboCaseTaniNm.ListHeaderPane.Visible = False
        '
        'Label58
        '
        Me.Label58.Name = "Label58"
        Me.Label58.Location = New System.Drawing.Point(8, 206)
        Me.Label58.Size = New System.Drawing.Size(116, 23)
        Me.Label58.Text = "標準仕入"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJurUriTnk4_Komi
        '
        Me.txtJurUriTnk4_Komi.Name = "txtJurUriTnk4_Komi"
        Me.txtJurUriTnk4_Komi.Location = New System.Drawing.Point(650, 180)
        Me.txtJurUriTnk4_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk4_Komi.TabIndex = 32
        '
        'txtJurUriTnk3_Komi
        '
        Me.txtJurUriTnk3_Komi.Name = "txtJurUriTnk3_Komi"
        Me.txtJurUriTnk3_Komi.Location = New System.Drawing.Point(650, 154)
        Me.txtJurUriTnk3_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk3_Komi.TabIndex = 26
        '
        'txtJurUriTnk2_Komi
        '
        Me.txtJurUriTnk2_Komi.Name = "txtJurUriTnk2_Komi"
        Me.txtJurUriTnk2_Komi.Location = New System.Drawing.Point(650, 128)
        Me.txtJurUriTnk2_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk2_Komi.TabIndex = 20
        '
        'txtJurUriTnk1_Komi
        '
        Me.txtJurUriTnk1_Komi.Name = "txtJurUriTnk1_Komi"
        Me.txtJurUriTnk1_Komi.Location = New System.Drawing.Point(650, 102)
        Me.txtJurUriTnk1_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk1_Komi.TabIndex = 14
        '
        'txtJurUriTnk4_Nuki
        '
        Me.txtJurUriTnk4_Nuki.Name = "txtJurUriTnk4_Nuki"
        Me.txtJurUriTnk4_Nuki.Location = New System.Drawing.Point(554, 180)
        Me.txtJurUriTnk4_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk4_Nuki.TabIndex = 31
        '
        'txtJurUriTnk3_Nuki
        '
        Me.txtJurUriTnk3_Nuki.Name = "txtJurUriTnk3_Nuki"
        Me.txtJurUriTnk3_Nuki.Location = New System.Drawing.Point(554, 154)
        Me.txtJurUriTnk3_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk3_Nuki.TabIndex = 25
        '
        'txtJurUriTnk2_Nuki
        '
        Me.txtJurUriTnk2_Nuki.Name = "txtJurUriTnk2_Nuki"
        Me.txtJurUriTnk2_Nuki.Location = New System.Drawing.Point(554, 128)
        Me.txtJurUriTnk2_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk2_Nuki.TabIndex = 19
        '
        'txtJurUriTnk1_Nuki
        '
        Me.txtJurUriTnk1_Nuki.Name = "txtJurUriTnk1_Nuki"
        Me.txtJurUriTnk1_Nuki.Location = New System.Drawing.Point(554, 102)
        Me.txtJurUriTnk1_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurUriTnk1_Nuki.TabIndex = 13
        '
        'txtJurHsirTnkKomi
        '
        Me.txtJurHsirTnkKomi.Name = "txtJurHsirTnkKomi"
        Me.txtJurHsirTnkKomi.Location = New System.Drawing.Point(650, 206)
        Me.txtJurHsirTnkKomi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurHsirTnkKomi.TabIndex = 36
        '
        'txtJurHuriTnkKomi
        '
        Me.txtJurHuriTnkKomi.Name = "txtJurHuriTnkKomi"
        Me.txtJurHuriTnkKomi.Location = New System.Drawing.Point(650, 76)
        Me.txtJurHuriTnkKomi.Size = New System.Drawing.Size(92, 21)
        Me.txtJurHuriTnkKomi.TabIndex = 8
        '
        'txtJurHsirTnkNuki
        '
        Me.txtJurHsirTnkNuki.Name = "txtJurHsirTnkNuki"
        Me.txtJurHsirTnkNuki.Location = New System.Drawing.Point(554, 206)
        Me.txtJurHsirTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurHsirTnkNuki.TabIndex = 35
        '
        'txtJurHuriTnkNuki
        '
        Me.txtJurHuriTnkNuki.Name = "txtJurHuriTnkNuki"
        Me.txtJurHuriTnkNuki.Location = New System.Drawing.Point(554, 76)
        Me.txtJurHuriTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurHuriTnkNuki.TabIndex = 7
        '
        'txtJurHgenTnkNuki
        '
        Me.txtJurHgenTnkNuki.Name = "txtJurHgenTnkNuki"
        Me.txtJurHgenTnkNuki.Location = New System.Drawing.Point(554, 50)
        Me.txtJurHgenTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtJurHgenTnkNuki.TabIndex = 2
        '
        'Label60
        '
        Me.Label60.Name = "Label60"
        Me.Label60.Location = New System.Drawing.Point(650, 24)
        Me.Label60.Size = New System.Drawing.Size(92, 23)
        Me.Label60.Text = "税込"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.Name = "Label59"
        Me.Label59.Location = New System.Drawing.Point(554, 24)
        Me.Label59.Size = New System.Drawing.Size(92, 23)
        Me.Label59.Text = "税抜"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJurTanka
        '
        Me.lblJurTanka.Name = "lblJurTanka"
        Me.lblJurTanka.Location = New System.Drawing.Point(554, 2)
        Me.lblJurTanka.Size = New System.Drawing.Size(192, 23)
        Me.lblJurTanka.Text = "重量単価"
        Me.lblJurTanka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKobetu8
        '
        Me.pnlKobetu8.Name = "pnlKobetu8"
        Me.pnlKobetu8.Location = New System.Drawing.Point(490, 552)
        Me.pnlKobetu8.Size = New System.Drawing.Size(480, 92)
        Me.pnlKobetu8.TabIndex = 7
        '
        'pnlKobetu7
        '
        Me.pnlKobetu7.Name = "pnlKobetu7"
        Me.pnlKobetu7.Location = New System.Drawing.Point(4, 552)
        Me.pnlKobetu7.Size = New System.Drawing.Size(480, 172)
        Me.pnlKobetu7.TabIndex = 6
        '
        'pnlKobetu6
        '
        Me.pnlKobetu6.Name = "pnlKobetu6"
        Me.pnlKobetu6.Location = New System.Drawing.Point(4, 728)
        Me.pnlKobetu6.Size = New System.Drawing.Size(966, 290)
        Me.pnlKobetu6.TabIndex = 8
        '
        'pnlKobetu5
        '
        Me.pnlKobetu5.Name = "pnlKobetu5"
        Me.pnlKobetu5.Location = New System.Drawing.Point(490, 238)
        Me.pnlKobetu5.Size = New System.Drawing.Size(480, 200)
        Me.pnlKobetu5.TabIndex = 3
        '
        'pnlKobetu4_Kamoku
        '
        Me.pnlKobetu4_Kamoku.Name = "pnlKobetu4_Kamoku"
        Me.pnlKobetu4_Kamoku.Location = New System.Drawing.Point(490, 470)
        Me.pnlKobetu4_Kamoku.Size = New System.Drawing.Size(480, 60)
        Me.pnlKobetu4_Kamoku.TabIndex = 5
        '
        'txtBugyoKariHjo
        '
        Me.txtBugyoKariHjo.Name = "txtBugyoKariHjo"
        Me.txtBugyoKariHjo.Location = New System.Drawing.Point(124, 29)
        Me.txtBugyoKariHjo.Size = New System.Drawing.Size(150, 21)
        Me.txtBugyoKariHjo.TabIndex = 4
        '
        'txtYayoiKariHjo
        '
        Me.txtYayoiKariHjo.Name = "txtYayoiKariHjo"
        Me.txtYayoiKariHjo.Location = New System.Drawing.Point(124, 29)
        Me.txtYayoiKariHjo.Size = New System.Drawing.Size(150, 21)
        Me.txtYayoiKariHjo.TabIndex = 5
        '
        'txtBugyoKariKmk
        '
        Me.txtBugyoKariKmk.Name = "txtBugyoKariKmk"
        Me.txtBugyoKariKmk.Location = New System.Drawing.Point(124, 4)
        Me.txtBugyoKariKmk.Size = New System.Drawing.Size(150, 21)
        Me.txtBugyoKariKmk.TabIndex = 0
        '
        'txtYayoiKariKmk
        '
        Me.txtYayoiKariKmk.Name = "txtYayoiKariKmk"
        Me.txtYayoiKariKmk.Location = New System.Drawing.Point(124, 4)
        Me.txtYayoiKariKmk.Size = New System.Drawing.Size(150, 21)
        Me.txtYayoiKariKmk.TabIndex = 1
        '
        'chkKariHjoFl
        '
        Me.chkKariHjoFl.Name = "chkKariHjoFl"
        Me.chkKariHjoFl.Location = New System.Drawing.Point(284, 4)
        Me.chkKariHjoFl.Size = New System.Drawing.Size(150, 23)
        Me.chkKariHjoFl.Text = "補助科目を使用"
        Me.chkKariHjoFl.TabIndex = 3
        '
        'Label53
        '
        Me.Label53.Name = "Label53"
        Me.Label53.Location = New System.Drawing.Point(4, 4)
        Me.Label53.Size = New System.Drawing.Size(114, 23)
        Me.Label53.Text = "借方科目"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.Name = "Label61"
        Me.Label61.Location = New System.Drawing.Point(4, 29)
        Me.Label61.Size = New System.Drawing.Size(114, 23)
        Me.Label61.Text = "補助科目"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDaijinKariKmk
        '
        Me.txtDaijinKariKmk.Name = "txtDaijinKariKmk"
        Me.txtDaijinKariKmk.Location = New System.Drawing.Point(124, 4)
        Me.txtDaijinKariKmk.Size = New System.Drawing.Size(150, 21)
        Me.txtDaijinKariKmk.TabIndex = 2
        '
        'txtDaijinKariHjo
        '
        Me.txtDaijinKariHjo.Name = "txtDaijinKariHjo"
        Me.txtDaijinKariHjo.Location = New System.Drawing.Point(124, 29)
        Me.txtDaijinKariHjo.Size = New System.Drawing.Size(150, 21)
        Me.txtDaijinKariHjo.TabIndex = 6
        '
        'pnlKobetu3
        '
        Me.pnlKobetu3.Name = "pnlKobetu3"
        Me.pnlKobetu3.Location = New System.Drawing.Point(4, 238)
        Me.pnlKobetu3.Size = New System.Drawing.Size(480, 310)
        Me.pnlKobetu3.TabIndex = 2
        '
        'pnlKobetu2
        '
        Me.pnlKobetu2.Name = "pnlKobetu2"
        Me.pnlKobetu2.Location = New System.Drawing.Point(490, 4)
        Me.pnlKobetu2.Size = New System.Drawing.Size(480, 230)
        Me.pnlKobetu2.TabIndex = 1
        '
        'pnlKobetu1
        '
        Me.pnlKobetu1.Name = "pnlKobetu1"
        Me.pnlKobetu1.Location = New System.Drawing.Point(4, 4)
        Me.pnlKobetu1.Size = New System.Drawing.Size(480, 230)
        Me.pnlKobetu1.TabIndex = 0
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranDaijinHjo.TabIndex = 13
        Me.txtItiranDaijinHjo.Visible = False
        '
        'txtItiranDaijinKmk
        '
        Me.txtItiranDaijinKmk.Name = "txtItiranDaijinKmk"
        Me.txtItiranDaijinKmk.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDaijinKmk.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranDaijinKmk.TabIndex = 12
        Me.txtItiranDaijinKmk.Visible = False
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranYayoiHjo.TabIndex = 11
        Me.txtItiranYayoiHjo.Visible = False
        '
        'txtItiranBugyoHjo
        '
        Me.txtItiranBugyoHjo.Name = "txtItiranBugyoHjo"
        Me.txtItiranBugyoHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranBugyoHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranBugyoHjo.TabIndex = 10
        Me.txtItiranBugyoHjo.Visible = False
        '
        'txtItiranBugyoKmk
        '
        Me.txtItiranBugyoKmk.Name = "txtItiranBugyoKmk"
        Me.txtItiranBugyoKmk.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranBugyoKmk.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranBugyoKmk.TabIndex = 9
        Me.txtItiranBugyoKmk.Visible = False
        '
        'chkSyokeihiFl
        '
        Me.chkSyokeihiFl.Name = "chkSyokeihiFl"
        Me.chkSyokeihiFl.Location = New System.Drawing.Point(618, 442)
        Me.chkSyokeihiFl.Size = New System.Drawing.Size(150, 23)
        Me.chkSyokeihiFl.Text = "諸経費"
        Me.chkSyokeihiFl.TabIndex = 4
        '
        'lblSyokeihiTitle
        '
        Me.lblSyokeihiTitle.Name = "lblSyokeihiTitle"
        Me.lblSyokeihiTitle.Location = New System.Drawing.Point(498, 442)
        Me.lblSyokeihiTitle.Size = New System.Drawing.Size(114, 23)
        Me.lblSyokeihiTitle.Text = "諸経費区分"
        Me.lblSyokeihiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiran
        '
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Location = New System.Drawing.Point(0, 120)
        Me.pnlItiran.Size = New System.Drawing.Size(980, 300)
        Me.pnlItiran.TabIndex = 0
        '
        '_detailPanel
        '
        Me._detailPanel.Name = "_detailPanel"
        Me._detailPanel.Location = New System.Drawing.Point(0, 40)
        Me._detailPanel.Size = New System.Drawing.Size(1000, 560)
        Me._detailPanel.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(430, 8)
        Me.Label2.Size = New System.Drawing.Size(60, 23)
        Me.Label2.Text = "更新日時"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(650, 8)
        Me.Label1.Size = New System.Drawing.Size(50, 23)
        Me.Label1.Text = "更新者"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInpman
        '
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Location = New System.Drawing.Point(700, 8)
        Me.lblInpman.Size = New System.Drawing.Size(120, 23)
        Me.lblInpman.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNm1
        '
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Location = New System.Drawing.Point(128, 8)
        Me.txtNm1.Size = New System.Drawing.Size(250, 21)
        Me.txtNm1.TabIndex = 0
        '
        'KanaNameText
        '
        Me.KanaNameText.Name = "KanaNameText"
        Me.KanaNameText.Location = New System.Drawing.Point(128, 62)
        Me.KanaNameText.Size = New System.Drawing.Size(250, 21)
        Me.KanaNameText.TabIndex = 2
        '
        'txtRm
        '
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Location = New System.Drawing.Point(128, 89)
        Me.txtRm.Size = New System.Drawing.Size(150, 21)
        Me.txtRm.TabIndex = 3
        '
        'txtNm2
        '
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Location = New System.Drawing.Point(128, 35)
        Me.txtNm2.Size = New System.Drawing.Size(250, 21)
        Me.txtNm2.TabIndex = 1
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Location = New System.Drawing.Point(244, 35)
        Me.lblSoukoRm.Size = New System.Drawing.Size(200, 23)
        Me.lblSoukoRm.Text = ""
        Me.lblSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.Location = New System.Drawing.Point(128, 35)
        Me.txtSoukoCd.Size = New System.Drawing.Size(110, 21)
        Me.txtSoukoCd.TabIndex = 1
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoRm
        '
        'lblMode
        '
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Location = New System.Drawing.Point(248, 8)
        Me.lblMode.Size = New System.Drawing.Size(60, 23)
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTaniNm
        '
        Me.txtTaniNm.Name = "txtTaniNm"
        Me.txtTaniNm.Visible = False
        '
        'Label24
        '
        Me.Label24.Name = "Label24"
        Me.Label24.Visible = False
        '
        'Label18
        '
        Me.Label18.Name = "Label18"
        Me.Label18.Visible = False
        '
        'lblMntYmd
        '
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Location = New System.Drawing.Point(490, 8)
        Me.lblMntYmd.Size = New System.Drawing.Size(150, 23)
        Me.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCd
        '
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Location = New System.Drawing.Point(90, 8)
        Me.txtCd.Size = New System.Drawing.Size(150, 21)
        Me.txtCd.TabIndex = 0
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgInvalidCdClear = False
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Location = New System.Drawing.Point(0, 40)
        Me.pnlKobetuBody.Size = New System.Drawing.Size(1000, 520)
        Me.pnlKobetuBody.TabIndex = 0
        Me.pnlKobetuBody.AutoScroll = True
        '
        'Label25
        '
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New System.Drawing.Point(8, 8)
        Me.Label25.Size = New System.Drawing.Size(80, 23)
        Me.Label25.Text = "商品コード"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranMstCd.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranMstCd.TabIndex = 4
        Me.txtItiranMstCd.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.Name = "spdMaster"
        Me.spdMaster.Location = New System.Drawing.Point(0, 0)
        Me.spdMaster.Size = New System.Drawing.Size(980, 300)
        Me.spdMaster.TabIndex = 0
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.SheetName = "Sheet1"
        '
        'txtItiranStr
        '
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranStr.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranStr.TabIndex = 2
        Me.txtItiranStr.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranCd.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranCd.TabIndex = 1
        Me.txtItiranCd.Visible = False
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        '
        'lblSetumei
        '
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Location = New System.Drawing.Point(8, 3)
        Me.lblSetumei.Size = New System.Drawing.Size(980, 19)
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSetumei.ForeColor = System.Drawing.Color.Blue
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Size = New System.Drawing.Size(980, 192)
        Me.pnlItiranHead.TabIndex = 1
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        '
        'Label17
        '
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New System.Drawing.Point(8, 8)
        Me.Label17.Size = New System.Drawing.Size(60, 23)
        Me.Label17.Text = "事業所"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtJoken
        '
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Location = New System.Drawing.Point(620, 8)
        Me.txtJoken.Size = New System.Drawing.Size(200, 21)
        Me.txtJoken.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New System.Drawing.Point(245, 8)
        Me.Label19.Size = New System.Drawing.Size(60, 23)
        Me.Label19.Text = "検索項目"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(560, 8)
        Me.Label3.Size = New System.Drawing.Size(60, 23)
        Me.Label3.Text = "絞込条件"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_displayButton
        '
        Me._displayButton.Name = "_displayButton"
        Me._displayButton.Location = New System.Drawing.Point(830, 6)
        Me._displayButton.Size = New System.Drawing.Size(90, 28)
        Me._displayButton.Text = "表示(F1)"
        Me._displayButton.TabIndex = 3
        '
        'lblCurrentName
        '
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Location = New System.Drawing.Point(130, 36)
        Me.lblCurrentName.Size = New System.Drawing.Size(500, 23)
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtItiranKm
        '
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranKm.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranKm.TabIndex = 3
        Me.txtItiranKm.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetumei.Size = New System.Drawing.Size(1000, 28)
        Me.pnlSetumei.TabIndex = 0
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(128, 8)
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd1.TabIndex = 0
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(244, 8)
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm1.Text = ""
        Me.lblHinBnrNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Location = New System.Drawing.Point(128, 278)
        Me.txtHinKbn5.Size = New System.Drawing.Size(40, 21)
        Me.txtHinKbn5.TabIndex = 10
        Me.txtHinKbn5.MaxLength = 1
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Location = New System.Drawing.Point(128, 251)
        Me.txtHinKbn4.Size = New System.Drawing.Size(40, 21)
        Me.txtHinKbn4.TabIndex = 9
        Me.txtHinKbn4.MaxLength = 1
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Location = New System.Drawing.Point(128, 224)
        Me.txtHinKbn3.Size = New System.Drawing.Size(40, 21)
        Me.txtHinKbn3.TabIndex = 8
        Me.txtHinKbn3.MaxLength = 1
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Location = New System.Drawing.Point(128, 197)
        Me.txtHinKbn2.Size = New System.Drawing.Size(40, 21)
        Me.txtHinKbn2.TabIndex = 7
        Me.txtHinKbn2.MaxLength = 1
        '
        'Label35
        '
        Me.Label35.Name = "Label35"
        Me.Label35.Location = New System.Drawing.Point(8, 8)
        Me.Label35.Size = New System.Drawing.Size(114, 23)
        Me.Label35.Text = "単位重量"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Name = "Label38"
        Me.Label38.Location = New System.Drawing.Point(8, 35)
        Me.Label38.Size = New System.Drawing.Size(114, 23)
        Me.Label38.Text = "重量単位"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Name = "Label48"
        Me.Label48.Location = New System.Drawing.Point(8, 62)
        Me.Label48.Size = New System.Drawing.Size(114, 23)
        Me.Label48.Text = "標準入数"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCnter
        '
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Location = New System.Drawing.Point(890, 8)
        Me.lblCnter.Size = New System.Drawing.Size(60, 23)
        Me.lblCnter.Text = "0回"
        Me.lblCnter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCaseTanka
        '
        Me.lblCaseTanka.Name = "lblCaseTanka"
        Me.lblCaseTanka.Location = New System.Drawing.Point(342, 2)
        Me.lblCaseTanka.Size = New System.Drawing.Size(192, 23)
        Me.lblCaseTanka.Text = "ケース単価"
        Me.lblCaseTanka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCaseKomi
        '
        Me.lblCaseKomi.Name = "lblCaseKomi"
        Me.lblCaseKomi.Location = New System.Drawing.Point(438, 24)
        Me.lblCaseKomi.Size = New System.Drawing.Size(92, 23)
        Me.lblCaseKomi.Text = "税込"
        Me.lblCaseKomi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCaseNuki
        '
        Me.lblCaseNuki.Name = "lblCaseNuki"
        Me.lblCaseNuki.Location = New System.Drawing.Point(342, 24)
        Me.lblCaseNuki.Size = New System.Drawing.Size(92, 23)
        Me.lblCaseNuki.Text = "税抜"
        Me.lblCaseNuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label50
        '
        Me.Label50.Name = "Label50"
        Me.Label50.Location = New System.Drawing.Point(830, 8)
        Me.Label50.Size = New System.Drawing.Size(60, 23)
        Me.Label50.Text = "更新回数"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboJigyou
        '
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Location = New System.Drawing.Point(128, 143)
        Me.cboJigyou.Size = New System.Drawing.Size(160, 21)
        Me.cboJigyou.TabIndex = 5
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.ListHeaderPane.Visible = False
        '
        'cboItiranJigyou
        '
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Location = New System.Drawing.Point(70, 8)
        Me.cboItiranJigyou.Size = New System.Drawing.Size(160, 21)
        Me.cboItiranJigyou.TabIndex = 0
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranJigyou.ListHeaderPane.Visible = False
        '
        'cboTaniNm
        '
        Me.cboTaniNm.Name = "cboTaniNm"
        Me.cboTaniNm.Location = New System.Drawing.Point(128, 116)
        Me.cboTaniNm.Size = New System.Drawing.Size(100, 21)
        Me.cboTaniNm.TabIndex = 4
        Me.cboTaniNm.ListHeaderPane.Visible = False
        '
        'cboJurTaniNm
        '
        Me.cboJurTaniNm.Name = "cboJurTaniNm"
        Me.cboJurTaniNm.Location = New System.Drawing.Point(128, 35)
        Me.cboJurTaniNm.Size = New System.Drawing.Size(100, 21)
        Me.cboJurTaniNm.TabIndex = 1
        Me.cboJurTaniNm.ListHeaderPane.Visible = False
        '
        'cboItiranTaniNm
        '
        Me.cboItiranTaniNm.Name = "cboItiranTaniNm"
        Me.cboItiranTaniNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranTaniNm.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranTaniNm.TabIndex = 8
        Me.cboItiranTaniNm.Visible = False
        Me.cboItiranTaniNm.ListHeaderPane.Visible = False
        '
        'radSiyoOn
        '
        Me.radSiyoOn.Name = "radSiyoOn"
        Me.radSiyoOn.Location = New System.Drawing.Point(0, 0)
        Me.radSiyoOn.Size = New System.Drawing.Size(95, 23)
        Me.radSiyoOn.Text = "使用する"
        Me.radSiyoOn.TabIndex = 0
        '
        'radSiyoOff
        '
        Me.radSiyoOff.Name = "radSiyoOff"
        Me.radSiyoOff.Location = New System.Drawing.Point(100, 0)
        Me.radSiyoOff.Size = New System.Drawing.Size(95, 23)
        Me.radSiyoOff.Text = "使用しない"
        Me.radSiyoOff.TabIndex = 1
        '
        'txtHatuLotto
        '
        Me.txtHatuLotto.Name = "txtHatuLotto"
        Me.txtHatuLotto.Location = New System.Drawing.Point(128, 170)
        Me.txtHatuLotto.Size = New System.Drawing.Size(100, 21)
        Me.txtHatuLotto.TabIndex = 6
        '
        'Label37
        '
        Me.Label37.Name = "Label37"
        Me.Label37.Location = New System.Drawing.Point(8, 89)
        Me.Label37.Size = New System.Drawing.Size(114, 23)
        Me.Label37.Text = "ケース単位"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSoukoTouroku
        '
        Me.btnSoukoTouroku.Name = "btnSoukoTouroku"
        Me.btnSoukoTouroku.Location = New System.Drawing.Point(320, 6)
        Me.btnSoukoTouroku.Size = New System.Drawing.Size(90, 28)
        Me.btnSoukoTouroku.Text = "倉庫登録"
        Me.btnSoukoTouroku.TabIndex = 1
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(128, 62)
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd3.TabIndex = 2
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(244, 62)
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm3.Text = ""
        Me.lblHinBnrNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(128, 35)
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd2.TabIndex = 1
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(244, 35)
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm2.Text = ""
        Me.lblHinBnrNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpinButton4
        '
        Me.SpinButton4.Name = "SpinButton4"
        '
        'SpinButton3
        '
        Me.SpinButton3.Name = "SpinButton3"
        '
        'radSearchKm
        '
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Location = New System.Drawing.Point(150, 1)
        Me.radSearchKm.Size = New System.Drawing.Size(70, 23)
        Me.radSearchKm.Text = "カナ"
        Me.radSearchKm.TabIndex = 2
        '
        'radSearchNm
        '
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Location = New System.Drawing.Point(75, 1)
        Me.radSearchNm.Size = New System.Drawing.Size(70, 23)
        Me.radSearchNm.Text = "名称"
        Me.radSearchNm.TabIndex = 1
        '
        'radSearchCd
        '
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Location = New System.Drawing.Point(0, 1)
        Me.radSearchCd.Size = New System.Drawing.Size(70, 23)
        Me.radSearchCd.Text = "コード"
        Me.radSearchCd.TabIndex = 0
        '
        'cboHinSyuCdPrd
        '
        Me.cboHinSyuCdPrd.Name = "cboHinSyuCdPrd"
        Me.cboHinSyuCdPrd.ListHeaderPane.Visible = False
        Me.cboHinSyuCdPrd.Visible = False
        '
        'Label47
        '
        Me.Label47.Name = "Label47"
        Me.Label47.Location = New System.Drawing.Point(8, 116)
        Me.Label47.Size = New System.Drawing.Size(114, 23)
        Me.Label47.Text = "主得意先"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.Name = "Label49"
        Me.Label49.Location = New System.Drawing.Point(8, 143)
        Me.Label49.Size = New System.Drawing.Size(114, 23)
        Me.Label49.Text = "主仕入先"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKouseiNm
        '
        Me.lblKouseiNm.Name = "lblKouseiNm"
        Me.lblKouseiNm.Location = New System.Drawing.Point(128, 197)
        Me.lblKouseiNm.Size = New System.Drawing.Size(150, 23)
        Me.lblKouseiNm.Text = "関係なし"
        Me.lblKouseiNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Location = New System.Drawing.Point(128, 170)
        Me.Panel1.Size = New System.Drawing.Size(100, 21)
        Me.Panel1.TabIndex = 6
        Me.Panel1.Size = New System.Drawing.Size(200, 23)
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(128, 143)
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd6.TabIndex = 5
        Me.txtHinBnrCd6.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.orgLabelRm = Me.lblHinBnrNm6
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(244, 143)
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm6.Text = ""
        Me.lblHinBnrNm6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(128, 116)
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd5.TabIndex = 4
        Me.txtHinBnrCd5.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.orgLabelRm = Me.lblHinBnrNm5
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(244, 116)
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm5.Text = ""
        Me.lblHinBnrNm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(128, 89)
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(110, 21)
        Me.txtHinBnrCd4.TabIndex = 3
        Me.txtHinBnrCd4.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.orgLabelRm = Me.lblHinBnrNm4
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(244, 89)
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(200, 23)
        Me.lblHinBnrNm4.Text = ""
        Me.lblHinBnrNm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Name = "Label52"
        Me.Label52.Location = New System.Drawing.Point(8, 8)
        Me.Label52.Size = New System.Drawing.Size(114, 23)
        Me.Label52.Text = "備考1"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.Name = "Label54"
        Me.Label54.Location = New System.Drawing.Point(8, 35)
        Me.Label54.Size = New System.Drawing.Size(114, 23)
        Me.Label54.Text = "備考2"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBikou
        '
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Location = New System.Drawing.Point(128, 8)
        Me.txtBikou.Size = New System.Drawing.Size(340, 21)
        Me.txtBikou.TabIndex = 0
        '
        'txtBikou3
        '
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Location = New System.Drawing.Point(128, 62)
        Me.txtBikou3.Size = New System.Drawing.Size(340, 21)
        Me.txtBikou3.TabIndex = 2
        '
        'txtBikou2
        '
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Location = New System.Drawing.Point(128, 35)
        Me.txtBikou2.Size = New System.Drawing.Size(340, 21)
        Me.txtBikou2.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.Name = "Label40"
        Me.Label40.Location = New System.Drawing.Point(8, 62)
        Me.Label40.Size = New System.Drawing.Size(114, 23)
        Me.Label40.Text = "備考3"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Name = "Label39"
        Me.Label39.Visible = False
        '
        'txtZaikoJurTnkNuki
        '
        Me.txtZaikoJurTnkNuki.Name = "txtZaikoJurTnkNuki"
        Me.txtZaikoJurTnkNuki.Location = New System.Drawing.Point(554, 232)
        Me.txtZaikoJurTnkNuki.Size = New System.Drawing.Size(92, 21)
        Me.txtZaikoJurTnkNuki.TabIndex = 39
        '
        'txtCaseUriTnk1_Nuki
        '
        Me.txtCaseUriTnk1_Nuki.Name = "txtCaseUriTnk1_Nuki"
        Me.txtCaseUriTnk1_Nuki.Location = New System.Drawing.Point(342, 102)
        Me.txtCaseUriTnk1_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk1_Nuki.TabIndex = 11
        '
        'txtCaseUriTnk2_Nuki
        '
        Me.txtCaseUriTnk2_Nuki.Name = "txtCaseUriTnk2_Nuki"
        Me.txtCaseUriTnk2_Nuki.Location = New System.Drawing.Point(342, 128)
        Me.txtCaseUriTnk2_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk2_Nuki.TabIndex = 17
        '
        'txtCaseUriTnk3_Nuki
        '
        Me.txtCaseUriTnk3_Nuki.Name = "txtCaseUriTnk3_Nuki"
        Me.txtCaseUriTnk3_Nuki.Location = New System.Drawing.Point(342, 154)
        Me.txtCaseUriTnk3_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk3_Nuki.TabIndex = 23
        '
        'txtCaseUriTnk4_Nuki
        '
        Me.txtCaseUriTnk4_Nuki.Name = "txtCaseUriTnk4_Nuki"
        Me.txtCaseUriTnk4_Nuki.Location = New System.Drawing.Point(342, 180)
        Me.txtCaseUriTnk4_Nuki.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk4_Nuki.TabIndex = 29
        '
        'txtCaseUriTnk1_Komi
        '
        Me.txtCaseUriTnk1_Komi.Name = "txtCaseUriTnk1_Komi"
        Me.txtCaseUriTnk1_Komi.Location = New System.Drawing.Point(438, 102)
        Me.txtCaseUriTnk1_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk1_Komi.TabIndex = 12
        '
        'txtCaseUriTnk2_Komi
        '
        Me.txtCaseUriTnk2_Komi.Name = "txtCaseUriTnk2_Komi"
        Me.txtCaseUriTnk2_Komi.Location = New System.Drawing.Point(438, 128)
        Me.txtCaseUriTnk2_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk2_Komi.TabIndex = 18
        '
        'txtCaseUriTnk3_Komi
        '
        Me.txtCaseUriTnk3_Komi.Name = "txtCaseUriTnk3_Komi"
        Me.txtCaseUriTnk3_Komi.Location = New System.Drawing.Point(438, 154)
        Me.txtCaseUriTnk3_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk3_Komi.TabIndex = 24
        '
        'txtCaseUriTnk4_Komi
        '
        Me.txtCaseUriTnk4_Komi.Name = "txtCaseUriTnk4_Komi"
        Me.txtCaseUriTnk4_Komi.Location = New System.Drawing.Point(438, 180)
        Me.txtCaseUriTnk4_Komi.Size = New System.Drawing.Size(92, 21)
        Me.txtCaseUriTnk4_Komi.TabIndex = 30
        '
        'cboZaiTankaFl
        '
        Me.cboZaiTankaFl.Name = "cboZaiTankaFl"
        Me.cboZaiTankaFl.Location = New System.Drawing.Point(128, 170)
        Me.cboZaiTankaFl.Size = New System.Drawing.Size(160, 21)
        Me.cboZaiTankaFl.TabIndex = 6
        Me.cboZaiTankaFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZaiTankaFl.ListHeaderPane.Visible = False
        '
        'lblZaiTankaFl
        '
        Me.lblZaiTankaFl.Name = "lblZaiTankaFl"
        Me.lblZaiTankaFl.Location = New System.Drawing.Point(8, 170)
        Me.lblZaiTankaFl.Size = New System.Drawing.Size(114, 23)
        Me.lblZaiTankaFl.Text = "在庫単価区分"
        Me.lblZaiTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboGenTankaFl
        '
        Me.cboGenTankaFl.Name = "cboGenTankaFl"
        Me.cboGenTankaFl.Location = New System.Drawing.Point(128, 143)
        Me.cboGenTankaFl.Size = New System.Drawing.Size(160, 21)
        Me.cboGenTankaFl.TabIndex = 5
        Me.cboGenTankaFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenTankaFl.ListHeaderPane.Visible = False
        '
        'lblGenTankaFl
        '
        Me.lblGenTankaFl.Name = "lblGenTankaFl"
        Me.lblGenTankaFl.Location = New System.Drawing.Point(8, 143)
        Me.lblGenTankaFl.Size = New System.Drawing.Size(114, 23)
        Me.lblGenTankaFl.Text = "原単価区分"
        Me.lblGenTankaFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboItiranGTankaFlNm
        '
        Me.cboItiranGTankaFlNm.Name = "cboItiranGTankaFlNm"
        Me.cboItiranGTankaFlNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranGTankaFlNm.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranGTankaFlNm.TabIndex = 15
        Me.cboItiranGTankaFlNm.Visible = False
        Me.cboItiranGTankaFlNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranGTankaFlNm.ListHeaderPane.Visible = False
        '
        'cboItiranTankaFlNm
        '
        Me.cboItiranTankaFlNm.Name = "cboItiranTankaFlNm"
        Me.cboItiranTankaFlNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranTankaFlNm.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranTankaFlNm.TabIndex = 14
        Me.cboItiranTankaFlNm.Visible = False
        Me.cboItiranTankaFlNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranTankaFlNm.ListHeaderPane.Visible = False
        '
        'cboItiranZaiTankaFlNm
        '
        Me.cboItiranZaiTankaFlNm.Name = "cboItiranZaiTankaFlNm"
        Me.cboItiranZaiTankaFlNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranZaiTankaFlNm.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranZaiTankaFlNm.TabIndex = 16
        Me.cboItiranZaiTankaFlNm.Visible = False
        Me.cboItiranZaiTankaFlNm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranZaiTankaFlNm.ListHeaderPane.Visible = False
        '
        'ProductMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me._detailPanel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Name = "FRM_M52_001"
        Me.Text = "商品登録"
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlItiranHead.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.grpJokenSyosai.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        Me._detailPanel.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.pnlKobetu1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlKobetu2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.pnlKobetu3.ResumeLayout(False)
        Me.pnlKobetu5.ResumeLayout(False)
        Me.pnlKobetu4_Kamoku.ResumeLayout(False)
        Me.pnlKobetu7.ResumeLayout(False)
        Me.pnlKobetu8.ResumeLayout(False)
        Me.pnlKobetu6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
