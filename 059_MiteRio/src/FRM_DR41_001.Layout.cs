/*
 * Builds the screen: a slip-number key group, a header group of three label rows and a detail
 * group with the spread above a quantity-total row. A history navigation panel and a deleted-slip
 * notice sit in the footer. Each control is exposed as an internal property over its backing
 * field. InitializeComponent also wires the event handlers and hides every function key except F6
 * and F12.
 */
using GrapeCity.Win.Editors;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    // 入出庫更新履歴照会: 画面レイアウト（宣言されたコントロールとコードが使うプロパティ）
    public partial class FRM_DR41_001 : FRM_COM01_001
    {
        /// <summary>
        /// Placed in the title panel and hidden at first; EnabledChanged starts and stops its
        /// animation.
        /// </summary>
        internal Ani_ProgressRev Ani_ProgressRev1 { get => _Ani_ProgressRev1; set => _Ani_ProgressRev1 = value; }
        internal GcShortcut GcShortcut1 { get => _GcShortcut1; set => _GcShortcut1 = value; }
        internal DropDownButton DropDownButton1 { get => _DropDownButton1; set => _DropDownButton1 = value; }
        /// <summary>
        /// The single sheet "Main" has 14 columns with two header rows, matching the two-row detail
        /// blocks the handlers fill.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread spd1 { get => _spd1; set => _spd1 = value; }
        internal FarPoint.Win.Spread.SheetView spd1_Main { get => _spd1_Main; set => _spd1_Main = value; }
        internal GroupBox grpKey { get => _grpKey; set => _grpKey = value; }
        internal GroupBox grpHd { get => _grpHd; set => _grpHd = value; }
        internal GroupBox grpBd { get => _grpBd; set => _grpBd = value; }
        internal Panel pnlKey { get => _pnlKey; set => _pnlKey = value; }
        internal Label lblDenNo_Title { get => _lblDenNo_Title; set => _lblDenNo_Title = value; }
        /// <summary>
        /// The slip-number entry; its MaxLength of 9 is applied again in SetNrmCtlProperty.
        /// </summary>
        internal Ctl_GcColorText txtDenNo { get => _txtDenNo; set => _txtDenNo = value; }
        internal Label Label3 { get => _Label3; set => _Label3 = value; }
        internal Label lblSyoriKbn { get => _lblSyoriKbn; set => _lblSyoriKbn = value; }
        internal Label lblNyuSouko_Title { get => _lblNyuSouko_Title; set => _lblNyuSouko_Title = value; }
        internal Label lblNyuSoukoCd { get => _lblNyuSoukoCd; set => _lblNyuSoukoCd = value; }
        internal Label lblNyuSoukoRm { get => _lblNyuSoukoRm; set => _lblNyuSoukoRm = value; }
        internal Label lblSyuSouko_Title { get => _lblSyuSouko_Title; set => _lblSyuSouko_Title = value; }
        internal Label lblSyuSoukoCd { get => _lblSyuSoukoCd; set => _lblSyuSoukoCd = value; }
        internal Label lblSyuSoukoRm { get => _lblSyuSoukoRm; set => _lblSyuSoukoRm = value; }
        internal Panel pnlHd { get => _pnlHd; set => _pnlHd = value; }
        internal Panel pnlHdLine_3 { get => _pnlHdLine_3; set => _pnlHdLine_3 = value; }
        internal Panel pnlHdLine_2 { get => _pnlHdLine_2; set => _pnlHdLine_2 = value; }
        internal Panel pnlHdLine_1 { get => _pnlHdLine_1; set => _pnlHdLine_1 = value; }
        internal Label lblDenYmd_Title { get => _lblDenYmd_Title; set => _lblDenYmd_Title = value; }
        internal Label lblDenYmd { get => _lblDenYmd; set => _lblDenYmd = value; }
        internal Label lblOutYmd_Title { get => _lblOutYmd_Title; set => _lblOutYmd_Title = value; }
        internal Label lblOutYmd { get => _lblOutYmd; set => _lblOutYmd = value; }
        internal Label lblInYmd_Title { get => _lblInYmd_Title; set => _lblInYmd_Title = value; }
        internal Label lblInYmd { get => _lblInYmd; set => _lblInYmd = value; }
        internal Label lblIdoSouko_Title { get => _lblIdoSouko_Title; set => _lblIdoSouko_Title = value; }
        internal Label lblIdoSoukoCd { get => _lblIdoSoukoCd; set => _lblIdoSoukoCd = value; }
        internal Label lblIdoSoukoRm { get => _lblIdoSoukoRm; set => _lblIdoSoukoRm = value; }
        internal Label lblTanto_Title { get => _lblTanto_Title; set => _lblTanto_Title = value; }
        internal Label lblTanCd { get => _lblTanCd; set => _lblTanCd = value; }
        internal Label lblTanRm { get => _lblTanRm; set => _lblTanRm = value; }
        internal Label lblJigyou_Title { get => _lblJigyou_Title; set => _lblJigyou_Title = value; }
        internal Label lblJigyouRm { get => _lblJigyouRm; set => _lblJigyouRm = value; }
        internal Label lblTekiyou_Title { get => _lblTekiyou_Title; set => _lblTekiyou_Title = value; }
        internal Label lblTekiCd { get => _lblTekiCd; set => _lblTekiCd = value; }
        internal Label lblTekiNm1 { get => _lblTekiNm1; set => _lblTekiNm1 = value; }
        internal Label lblTekiNm2 { get => _lblTekiNm2; set => _lblTekiNm2 = value; }
        internal Panel pnlBd_Spd { get => _pnlBd_Spd; set => _pnlBd_Spd = value; }
        internal Panel pnlBd_Total { get => _pnlBd_Total; set => _pnlBd_Total = value; }
        internal Label lblSurSum_Title { get => _lblSurSum_Title; set => _lblSurSum_Title = value; }
        internal Label lblGokeiSur { get => _lblGokeiSur; set => _lblGokeiSur = value; }
        internal Panel pnlSetumei { get => _pnlSetumei; set => _pnlSetumei = value; }
        internal Label lblSetumei { get => _lblSetumei; set => _lblSetumei = value; }
        internal Panel pnlRireki { get => _pnlRireki; set => _pnlRireki = value; }
        /// <summary>
        /// The four move buttons are created bold at 12 pt, and RefreshRireki later swaps their
        /// fonts.
        /// </summary>
        internal Button btnMoveFirst { get => _btnMoveFirst; set => _btnMoveFirst = value; }
        internal Button btnMovePrevious { get => _btnMovePrevious; set => _btnMovePrevious = value; }
        internal Label lblRirekiPos { get => _lblRirekiPos; set => _lblRirekiPos = value; }
        internal Label Label2 { get => _Label2; set => _Label2 = value; }
        internal Label lblRirekiCnt { get => _lblRirekiCnt; set => _lblRirekiCnt = value; }
        internal Label Label1 { get => _Label1; set => _Label1 = value; }
        internal Label lblInpManRm { get => _lblInpManRm; set => _lblInpManRm = value; }
        internal Label lblMntYmd { get => _lblMntYmd; set => _lblMntYmd = value; }
        internal Label lblLogFl { get => _lblLogFl; set => _lblLogFl = value; }
        internal Button btnMoveNext { get => _btnMoveNext; set => _btnMoveNext = value; }
        internal Button btnMoveLast { get => _btnMoveLast; set => _btnMoveLast = value; }
        /// <summary>
        /// Starts hidden and carries the deleted-slip notice text.
        /// </summary>
        internal Label lblNotice { get => _lblNotice; set => _lblNotice = value; }
        internal Label lblMntPgId { get => _lblMntPgId; set => _lblMntPgId = value; }
        internal Label lblMntPcNm { get => _lblMntPcNm; set => _lblMntPcNm = value; }

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            _Ani_ProgressRev1 = new Ani_ProgressRev();
            _GcShortcut1 = new GcShortcut(components);
            _DropDownButton1 = new DropDownButton();
            _spd1 = new FarPoint.Win.Spread.FpSpread();
            _spd1_Main = new FarPoint.Win.Spread.SheetView();
            _grpKey = new GroupBox();
            _grpHd = new GroupBox();
            _grpBd = new GroupBox();
            _pnlKey = new Panel();
            _lblDenNo_Title = new Label();
            _txtDenNo = new Ctl_GcColorText(components);
            _Label3 = new Label();
            _lblSyoriKbn = new Label();
            _lblNyuSouko_Title = new Label();
            _lblNyuSoukoCd = new Label();
            _lblNyuSoukoRm = new Label();
            _lblSyuSouko_Title = new Label();
            _lblSyuSoukoCd = new Label();
            _lblSyuSoukoRm = new Label();
            _pnlHd = new Panel();
            _pnlHdLine_3 = new Panel();
            _pnlHdLine_2 = new Panel();
            _pnlHdLine_1 = new Panel();
            _lblDenYmd_Title = new Label();
            _lblDenYmd = new Label();
            _lblOutYmd_Title = new Label();
            _lblOutYmd = new Label();
            _lblInYmd_Title = new Label();
            _lblInYmd = new Label();
            _lblIdoSouko_Title = new Label();
            _lblIdoSoukoCd = new Label();
            _lblIdoSoukoRm = new Label();
            _lblTanto_Title = new Label();
            _lblTanCd = new Label();
            _lblTanRm = new Label();
            _lblJigyou_Title = new Label();
            _lblJigyouRm = new Label();
            _lblTekiyou_Title = new Label();
            _lblTekiCd = new Label();
            _lblTekiNm1 = new Label();
            _lblTekiNm2 = new Label();
            _pnlBd_Spd = new Panel();
            _pnlBd_Total = new Panel();
            _lblSurSum_Title = new Label();
            _lblGokeiSur = new Label();
            _pnlSetumei = new Panel();
            _lblSetumei = new Label();
            _pnlRireki = new Panel();
            _btnMoveFirst = new Button();
            _btnMovePrevious = new Button();
            _lblRirekiPos = new Label();
            _Label2 = new Label();
            _lblRirekiCnt = new Label();
            _Label1 = new Label();
            _lblInpManRm = new Label();
            _lblMntYmd = new Label();
            _lblLogFl = new Label();
            _btnMoveNext = new Button();
            _btnMoveLast = new Button();
            _lblNotice = new Label();
            _lblMntPgId = new Label();
            _lblMntPcNm = new Label();
            SuspendLayout();
            Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            Ani_ProgressRev1.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            Ani_ProgressRev1.Location = new Point(1059, 12);
            Ani_ProgressRev1.Size = new Size(100, 15);
            Ani_ProgressRev1.Visible = false;
            pnlTitle.Controls.Add(Ani_ProgressRev1);
            pnlTitle.Controls.SetChildIndex(Ani_ProgressRev1, 0);
            pnl1.Dock = DockStyle.Fill;
            grpKey.Name = "grpKey";
            grpKey.Text = "伝票指定";
            grpKey.Dock = DockStyle.Top;
            grpKey.Height = 64;
            grpHd.Name = "grpHd";
            grpHd.Text = "基本情報";
            grpHd.Dock = DockStyle.Top;
            grpHd.Height = 112;
            grpBd.Name = "grpBd";
            grpBd.Text = "明細情報";
            grpBd.Dock = DockStyle.Fill;
            pnl1.Controls.Add(grpBd);
            pnl1.Controls.Add(grpHd);
            pnl1.Controls.Add(grpKey);
            pnlKey.Name = "pnlKey";
            pnlKey.Dock = DockStyle.Fill;
            grpKey.Controls.Add(pnlKey);
            lblDenNo_Title.Name = "lblDenNo_Title";
            lblDenNo_Title.Location = new Point(8, 5);
            lblDenNo_Title.Size = new Size(80, 22);
            lblDenNo_Title.Text = "伝票No";
            lblDenNo_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblDenNo_Title);
            txtDenNo.Name = "txtDenNo";
            txtDenNo.Location = new Point(91, 5);
            txtDenNo.Size = new Size(115, 19);
            txtDenNo.ContentAlignment = ContentAlignment.MiddleRight;
            txtDenNo.MaxLength = 9;
            txtDenNo.TabIndex = 1;
            pnlKey.Controls.Add(txtDenNo);
            Label3.Name = "Label3";
            Label3.Location = new Point(210, 5);
            Label3.Size = new Size(75, 22);
            Label3.Text = "処理区分";
            Label3.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(Label3);
            lblSyoriKbn.Name = "lblSyoriKbn";
            lblSyoriKbn.Location = new Point(288, 5);
            lblSyoriKbn.Size = new Size(100, 22);
            lblSyoriKbn.Text = "";
            lblSyoriKbn.BorderStyle = BorderStyle.Fixed3D;
            lblSyoriKbn.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblSyoriKbn);
            lblNyuSouko_Title.Name = "lblNyuSouko_Title";
            lblNyuSouko_Title.Location = new Point(400, 5);
            lblNyuSouko_Title.Size = new Size(85, 22);
            lblNyuSouko_Title.Text = "入庫先倉庫";
            lblNyuSouko_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblNyuSouko_Title);
            lblNyuSoukoCd.Name = "lblNyuSoukoCd";
            lblNyuSoukoCd.Location = new Point(488, 5);
            lblNyuSoukoCd.Size = new Size(60, 22);
            lblNyuSoukoCd.Text = "";
            lblNyuSoukoCd.BorderStyle = BorderStyle.Fixed3D;
            lblNyuSoukoCd.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblNyuSoukoCd);
            lblNyuSoukoRm.Name = "lblNyuSoukoRm";
            lblNyuSoukoRm.Location = new Point(550, 5);
            lblNyuSoukoRm.Size = new Size(150, 22);
            lblNyuSoukoRm.Text = "";
            lblNyuSoukoRm.BorderStyle = BorderStyle.Fixed3D;
            lblNyuSoukoRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblNyuSoukoRm);
            lblSyuSouko_Title.Name = "lblSyuSouko_Title";
            lblSyuSouko_Title.Location = new Point(712, 5);
            lblSyuSouko_Title.Size = new Size(85, 22);
            lblSyuSouko_Title.Text = "出庫元倉庫";
            lblSyuSouko_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblSyuSouko_Title);
            lblSyuSoukoCd.Name = "lblSyuSoukoCd";
            lblSyuSoukoCd.Location = new Point(800, 5);
            lblSyuSoukoCd.Size = new Size(60, 22);
            lblSyuSoukoCd.Text = "";
            lblSyuSoukoCd.BorderStyle = BorderStyle.Fixed3D;
            lblSyuSoukoCd.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblSyuSoukoCd);
            lblSyuSoukoRm.Name = "lblSyuSoukoRm";
            lblSyuSoukoRm.Location = new Point(862, 5);
            lblSyuSoukoRm.Size = new Size(150, 22);
            lblSyuSoukoRm.Text = "";
            lblSyuSoukoRm.BorderStyle = BorderStyle.Fixed3D;
            lblSyuSoukoRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlKey.Controls.Add(lblSyuSoukoRm);
            pnlHd.Name = "pnlHd";
            pnlHd.Dock = DockStyle.Fill;
            grpHd.Controls.Add(pnlHd);
            pnlHdLine_3.Name = "pnlHdLine_3";
            pnlHdLine_3.Height = 25;
            pnlHdLine_3.Dock = DockStyle.Top;
            pnlHd.Controls.Add(pnlHdLine_3);
            pnlHdLine_2.Name = "pnlHdLine_2";
            pnlHdLine_2.Height = 25;
            pnlHdLine_2.Dock = DockStyle.Top;
            pnlHd.Controls.Add(pnlHdLine_2);
            pnlHdLine_1.Name = "pnlHdLine_1";
            pnlHdLine_1.Height = 25;
            pnlHdLine_1.Dock = DockStyle.Top;
            pnlHd.Controls.Add(pnlHdLine_1);
            lblDenYmd_Title.Name = "lblDenYmd_Title";
            lblDenYmd_Title.Location = new Point(8, 3);
            lblDenYmd_Title.Size = new Size(80, 22);
            lblDenYmd_Title.Text = "伝票日付";
            lblDenYmd_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblDenYmd_Title);
            lblDenYmd.Name = "lblDenYmd";
            lblDenYmd.Location = new Point(91, 3);
            lblDenYmd.Size = new Size(90, 22);
            lblDenYmd.Text = "";
            lblDenYmd.BorderStyle = BorderStyle.Fixed3D;
            lblDenYmd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblDenYmd);
            lblOutYmd_Title.Name = "lblOutYmd_Title";
            lblOutYmd_Title.Location = new Point(200, 3);
            lblOutYmd_Title.Size = new Size(60, 22);
            lblOutYmd_Title.Text = "出庫日";
            lblOutYmd_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblOutYmd_Title);
            lblOutYmd.Name = "lblOutYmd";
            lblOutYmd.Location = new Point(263, 3);
            lblOutYmd.Size = new Size(90, 22);
            lblOutYmd.Text = "";
            lblOutYmd.BorderStyle = BorderStyle.Fixed3D;
            lblOutYmd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblOutYmd);
            lblInYmd_Title.Name = "lblInYmd_Title";
            lblInYmd_Title.Location = new Point(372, 3);
            lblInYmd_Title.Size = new Size(60, 22);
            lblInYmd_Title.Text = "入庫日";
            lblInYmd_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblInYmd_Title);
            lblInYmd.Name = "lblInYmd";
            lblInYmd.Location = new Point(435, 3);
            lblInYmd.Size = new Size(90, 22);
            lblInYmd.Text = "";
            lblInYmd.BorderStyle = BorderStyle.Fixed3D;
            lblInYmd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblInYmd);
            lblIdoSouko_Title.Name = "lblIdoSouko_Title";
            lblIdoSouko_Title.Location = new Point(545, 3);
            lblIdoSouko_Title.Size = new Size(85, 22);
            lblIdoSouko_Title.Text = "移動先倉庫";
            lblIdoSouko_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblIdoSouko_Title);
            lblIdoSoukoCd.Name = "lblIdoSoukoCd";
            lblIdoSoukoCd.Location = new Point(633, 3);
            lblIdoSoukoCd.Size = new Size(60, 22);
            lblIdoSoukoCd.Text = "";
            lblIdoSoukoCd.BorderStyle = BorderStyle.Fixed3D;
            lblIdoSoukoCd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblIdoSoukoCd);
            lblIdoSoukoRm.Name = "lblIdoSoukoRm";
            lblIdoSoukoRm.Location = new Point(695, 3);
            lblIdoSoukoRm.Size = new Size(150, 22);
            lblIdoSoukoRm.Text = "";
            lblIdoSoukoRm.BorderStyle = BorderStyle.Fixed3D;
            lblIdoSoukoRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_1.Controls.Add(lblIdoSoukoRm);
            lblTanto_Title.Name = "lblTanto_Title";
            lblTanto_Title.Location = new Point(8, 3);
            lblTanto_Title.Size = new Size(80, 22);
            lblTanto_Title.Text = "担当者";
            lblTanto_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_2.Controls.Add(lblTanto_Title);
            lblTanCd.Name = "lblTanCd";
            lblTanCd.Location = new Point(91, 3);
            lblTanCd.Size = new Size(60, 22);
            lblTanCd.Text = "";
            lblTanCd.BorderStyle = BorderStyle.Fixed3D;
            lblTanCd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_2.Controls.Add(lblTanCd);
            lblTanRm.Name = "lblTanRm";
            lblTanRm.Location = new Point(153, 3);
            lblTanRm.Size = new Size(150, 22);
            lblTanRm.Text = "";
            lblTanRm.BorderStyle = BorderStyle.Fixed3D;
            lblTanRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_2.Controls.Add(lblTanRm);
            lblJigyou_Title.Name = "lblJigyou_Title";
            lblJigyou_Title.Location = new Point(320, 3);
            lblJigyou_Title.Size = new Size(60, 22);
            lblJigyou_Title.Text = "事業所";
            lblJigyou_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_2.Controls.Add(lblJigyou_Title);
            lblJigyouRm.Name = "lblJigyouRm";
            lblJigyouRm.Location = new Point(383, 3);
            lblJigyouRm.Size = new Size(150, 22);
            lblJigyouRm.Text = "";
            lblJigyouRm.BorderStyle = BorderStyle.Fixed3D;
            lblJigyouRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_2.Controls.Add(lblJigyouRm);
            lblTekiyou_Title.Name = "lblTekiyou_Title";
            lblTekiyou_Title.Location = new Point(8, 3);
            lblTekiyou_Title.Size = new Size(80, 22);
            lblTekiyou_Title.Text = "摘要";
            lblTekiyou_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_3.Controls.Add(lblTekiyou_Title);
            lblTekiCd.Name = "lblTekiCd";
            lblTekiCd.Location = new Point(91, 3);
            lblTekiCd.Size = new Size(60, 22);
            lblTekiCd.Text = "";
            lblTekiCd.BorderStyle = BorderStyle.Fixed3D;
            lblTekiCd.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_3.Controls.Add(lblTekiCd);
            lblTekiNm1.Name = "lblTekiNm1";
            lblTekiNm1.Location = new Point(153, 3);
            lblTekiNm1.Size = new Size(300, 22);
            lblTekiNm1.Text = "";
            lblTekiNm1.BorderStyle = BorderStyle.Fixed3D;
            lblTekiNm1.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_3.Controls.Add(lblTekiNm1);
            lblTekiNm2.Name = "lblTekiNm2";
            lblTekiNm2.Location = new Point(455, 3);
            lblTekiNm2.Size = new Size(300, 22);
            lblTekiNm2.Text = "";
            lblTekiNm2.BorderStyle = BorderStyle.Fixed3D;
            lblTekiNm2.TextAlign = ContentAlignment.MiddleLeft;
            pnlHdLine_3.Controls.Add(lblTekiNm2);
            pnlBd_Spd.Name = "pnlBd_Spd";
            pnlBd_Spd.Dock = DockStyle.Fill;
            grpBd.Controls.Add(pnlBd_Spd);
            pnlBd_Total.Name = "pnlBd_Total";
            pnlBd_Total.Height = 30;
            pnlBd_Total.Dock = DockStyle.Bottom;
            grpBd.Controls.Add(pnlBd_Total);
            lblSurSum_Title.Name = "lblSurSum_Title";
            lblSurSum_Title.Location = new Point(8, 5);
            lblSurSum_Title.Size = new Size(80, 22);
            lblSurSum_Title.Text = "数量合計";
            lblSurSum_Title.TextAlign = ContentAlignment.MiddleLeft;
            pnlBd_Total.Controls.Add(lblSurSum_Title);
            lblGokeiSur.Name = "lblGokeiSur";
            lblGokeiSur.Location = new Point(91, 5);
            lblGokeiSur.Size = new Size(120, 22);
            lblGokeiSur.Text = "";
            lblGokeiSur.BorderStyle = BorderStyle.Fixed3D;
            lblGokeiSur.TextAlign = ContentAlignment.MiddleRight;
            pnlBd_Total.Controls.Add(lblGokeiSur);
            pnlSetumei.Name = "pnlSetumei";
            pnlSetumei.Height = 27;
            pnlSetumei.Dock = DockStyle.Bottom;
            Controls.Add(pnlSetumei);
            lblSetumei.Name = "lblSetumei";
            lblSetumei.Text = "";
            lblSetumei.Dock = DockStyle.Fill;
            pnlSetumei.Controls.Add(lblSetumei);
            pnlRireki.Name = "pnlRireki";
            pnlRireki.Location = new Point(244, 0);
            pnlRireki.Size = new Size(394, 42);
            pnlFoot.Controls.Add(pnlRireki);
            btnMoveFirst.Name = "btnMoveFirst";
            btnMoveFirst.Location = new Point(8, 3);
            btnMoveFirst.Size = new Size(37, 35);
            btnMoveFirst.Text = "|<";
            btnMoveFirst.BackColor = Color.FromArgb(51, 153, 153);
            btnMoveFirst.ForeColor = Color.White;
            btnMoveFirst.Font = new Font(Font.FontFamily, 12F, FontStyle.Bold);
            btnMoveFirst.UseVisualStyleBackColor = false;
            pnlRireki.Controls.Add(btnMoveFirst);
            btnMovePrevious.Name = "btnMovePrevious";
            btnMovePrevious.Location = new Point(46, 3);
            btnMovePrevious.Size = new Size(37, 35);
            btnMovePrevious.Text = "<";
            btnMovePrevious.BackColor = Color.FromArgb(51, 153, 153);
            btnMovePrevious.ForeColor = Color.White;
            btnMovePrevious.Font = new Font(Font.FontFamily, 12F, FontStyle.Bold);
            btnMovePrevious.UseVisualStyleBackColor = false;
            pnlRireki.Controls.Add(btnMovePrevious);
            lblRirekiPos.Name = "lblRirekiPos";
            lblRirekiPos.Location = new Point(89, 1);
            lblRirekiPos.Size = new Size(32, 20);
            lblRirekiPos.Text = "";
            lblRirekiPos.BorderStyle = BorderStyle.Fixed3D;
            lblRirekiPos.TextAlign = ContentAlignment.MiddleRight;
            pnlRireki.Controls.Add(lblRirekiPos);
            Label2.Name = "Label2";
            Label2.Location = new Point(121, 1);
            Label2.Size = new Size(36, 20);
            Label2.Text = "件目";
            Label2.TextAlign = ContentAlignment.MiddleLeft;
            pnlRireki.Controls.Add(Label2);
            lblRirekiCnt.Name = "lblRirekiCnt";
            lblRirekiCnt.Location = new Point(157, 1);
            lblRirekiCnt.Size = new Size(32, 20);
            lblRirekiCnt.Text = "";
            lblRirekiCnt.BorderStyle = BorderStyle.Fixed3D;
            lblRirekiCnt.TextAlign = ContentAlignment.MiddleRight;
            pnlRireki.Controls.Add(lblRirekiCnt);
            Label1.Name = "Label1";
            Label1.Location = new Point(189, 1);
            Label1.Size = new Size(36, 20);
            Label1.Text = "件中";
            Label1.TextAlign = ContentAlignment.MiddleLeft;
            pnlRireki.Controls.Add(Label1);
            lblInpManRm.Name = "lblInpManRm";
            lblInpManRm.Location = new Point(227, 1);
            lblInpManRm.Size = new Size(80, 20);
            lblInpManRm.Text = "";
            lblInpManRm.BorderStyle = BorderStyle.Fixed3D;
            lblInpManRm.TextAlign = ContentAlignment.MiddleLeft;
            pnlRireki.Controls.Add(lblInpManRm);
            lblMntYmd.Name = "lblMntYmd";
            lblMntYmd.Location = new Point(89, 21);
            lblMntYmd.Size = new Size(148, 20);
            lblMntYmd.Text = "";
            lblMntYmd.BorderStyle = BorderStyle.Fixed3D;
            lblMntYmd.TextAlign = ContentAlignment.MiddleCenter;
            pnlRireki.Controls.Add(lblMntYmd);
            lblLogFl.Name = "lblLogFl";
            lblLogFl.Location = new Point(250, 21);
            lblLogFl.Size = new Size(57, 20);
            lblLogFl.Text = "";
            lblLogFl.BorderStyle = BorderStyle.Fixed3D;
            lblLogFl.TextAlign = ContentAlignment.MiddleCenter;
            pnlRireki.Controls.Add(lblLogFl);
            btnMoveNext.Name = "btnMoveNext";
            btnMoveNext.Location = new Point(312, 3);
            btnMoveNext.Size = new Size(37, 35);
            btnMoveNext.Text = ">";
            btnMoveNext.BackColor = Color.FromArgb(51, 153, 153);
            btnMoveNext.ForeColor = Color.White;
            btnMoveNext.Font = new Font(Font.FontFamily, 12F, FontStyle.Bold);
            btnMoveNext.UseVisualStyleBackColor = false;
            pnlRireki.Controls.Add(btnMoveNext);
            btnMoveLast.Name = "btnMoveLast";
            btnMoveLast.Location = new Point(350, 3);
            btnMoveLast.Size = new Size(37, 35);
            btnMoveLast.Text = ">|";
            btnMoveLast.BackColor = Color.FromArgb(51, 153, 153);
            btnMoveLast.ForeColor = Color.White;
            btnMoveLast.Font = new Font(Font.FontFamily, 12F, FontStyle.Bold);
            btnMoveLast.UseVisualStyleBackColor = false;
            pnlRireki.Controls.Add(btnMoveLast);
            lblNotice.Name = "lblNotice";
            lblNotice.Location = new Point(791, 2);
            lblNotice.Size = new Size(300, 38);
            lblNotice.Text = "※この伝票は既に削除されています。\r\n　最終履歴データの内容を表示しています。";
            lblNotice.ForeColor = Color.Red;
            lblNotice.Visible = false;
            pnlFoot.Controls.Add(lblNotice);
            lblMntPgId.Name = "lblMntPgId";
            lblMntPgId.Location = new Point(1097, 7);
            lblMntPgId.Size = new Size(70, 13);
            lblMntPgId.Text = "";
            lblMntPgId.TextAlign = ContentAlignment.MiddleLeft;
            lblMntPgId.ForeColor = Color.DimGray;
            pnlFoot.Controls.Add(lblMntPgId);
            lblMntPcNm.Name = "lblMntPcNm";
            lblMntPcNm.Location = new Point(1097, 24);
            lblMntPcNm.Size = new Size(70, 13);
            lblMntPcNm.Text = "";
            lblMntPcNm.TextAlign = ContentAlignment.MiddleLeft;
            lblMntPcNm.ForeColor = Color.DimGray;
            pnlFoot.Controls.Add(lblMntPcNm);
            Controls.SetChildIndex(pnlSetumei, 1);
            pnlFoot.Controls.SetChildIndex(pnlRireki, 0);
            txtDenNo.SideButtons.Add(DropDownButton1);
            spd1.Name = "spd1";
            spd1.Dock = DockStyle.Fill;
            spd1.Sheets.Add(spd1_Main);
            pnlBd_Spd.Controls.Add(spd1);
            spd1_Main.SheetName = "Main";
            spd1_Main.ColumnHeader.RowCount = 2;
            spd1_Main.ColumnCount = 14;
            spd1_Main.ColumnHeader.Cells[0, 0].Value = "伝区";
            spd1_Main.Columns[0].Width = 71F;
            spd1_Main.ColumnHeader.Cells[0, 1].Value = "商品コード";
            spd1_Main.Columns[1].Width = 140F;
            spd1_Main.ColumnHeader.Cells[1, 1].Value = "品名";
            spd1_Main.ColumnHeader.Cells[0, 2].Value = "型番・規格";
            spd1_Main.Columns[2].Width = 150F;
            spd1_Main.ColumnHeader.Cells[0, 3].Value = "倉庫ｺｰﾄﾞ";
            spd1_Main.Columns[3].Width = 78F;
            spd1_Main.ColumnHeader.Cells[1, 3].Value = "倉庫略名";
            spd1_Main.ColumnHeader.Cells[0, 4].Value = "LOTNo";
            spd1_Main.Columns[4].Width = 90F;
            spd1_Main.ColumnHeader.Cells[1, 4].Value = "LOT連番";
            spd1_Main.ColumnHeader.Cells[1, 5].Value = "賞味期限";
            spd1_Main.Columns[5].Width = 100F;
            spd1_Main.ColumnHeader.Cells[1, 6].Value = "原";
            spd1_Main.Columns[6].Width = 28F;
            spd1_Main.ColumnHeader.Cells[0, 7].Value = "入数";
            spd1_Main.Columns[7].Width = 70F;
            spd1_Main.ColumnHeader.Cells[1, 7].Value = "ケース";
            spd1_Main.ColumnHeader.Cells[0, 8].Value = "重量";
            spd1_Main.Columns[8].Width = 110F;
            spd1_Main.ColumnHeader.Cells[0, 9].Value = "重単";
            spd1_Main.Columns[9].Width = 55F;
            spd1_Main.ColumnHeader.Cells[1, 8].Value = "数量";
            spd1_Main.ColumnHeader.Cells[1, 9].Value = "単位";
            spd1_Main.ColumnHeader.Cells[1, 10].Value = "単価";
            spd1_Main.Columns[10].Width = 100F;
            spd1_Main.ColumnHeader.Cells[1, 11].Value = "金額";
            spd1_Main.Columns[11].Width = 100F;
            spd1_Main.ColumnHeader.Cells[0, 12].Value = "備考１";
            spd1_Main.Columns[12].Width = 159F;
            spd1_Main.ColumnHeader.Cells[1, 12].Value = "備考２";
            spd1_Main.ColumnHeader.Cells[0, 13].Value = "ﾏｰｸ";
            spd1_Main.Columns[13].Width = 35F;
            spd1_Main.ColumnHeader.Cells[1, 1].ColumnSpan = 2;
            spd1_Main.ColumnHeader.Cells[1, 0].Value = " ";
            spd1_Main.ColumnHeader.Cells[0, 5].Value = " ";
            spd1_Main.ColumnHeader.Cells[0, 6].Value = " ";
            spd1_Main.ColumnHeader.Cells[0, 10].Value = " ";
            spd1_Main.ColumnHeader.Cells[0, 11].Value = " ";
            spd1_Main.ColumnHeader.Cells[1, 13].Value = " ";
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            txtDenNo.DropDownOpening += NrmCtrl_DropDownOpening;
            foreach (Control ctl in new Control[] { txtDenNo, btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast, btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11, btnF12 })
                ctl.GotFocus += NrmCtl_GotFocus;
            spd1.GotFocus += spd1_GotFocus;
            foreach (Button btn in new Button[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
                btn.Click += btnMove_Click;
            Load += FRM_DR41_001_Load;
            EnabledChanged += FRM_DR41_001_EnabledChanged;
            KeyDown += FRM_DR41_001_KeyDown;
            FormClosing += FRM_DR41_001_FormClosing;
            // この画面が使うのは 取消（F6）と 終了（F12）だけ：他のキーは 024 DR21・042 DR06 の画面と同じく隠す
            foreach (Button btn in new Button[] { btnF5, btnF7, btnF8, btnF9, btnF10, btnF11 })
            {
                btn.Enabled = false;
                btn.Text = "";
                btn.Visible = false;
            }
            foreach (Label lbl in new Label[] { lblF5, lblF7, lblF8, lblF9, lblF10, lblF11 })
                lbl.Visible = false;
            lblFrmTitle.Text = "入出庫更新履歴照会";
            AutoScaleDimensions = new SizeF(7F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(1171, 593);
            Name = "FRM_DR41_001";
            ResumeLayout(false);
        }
    }
}
