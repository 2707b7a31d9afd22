/*
 * Shows the change history of one receipt slip: the user types or searches for a slip number,
 * every version of that slip is loaded into m_Rireki as header structs with their lines, and the
 * |< < > >| buttons or Ctrl+arrow keys move m_nRirekiPos and redraw the header labels and a
 * two-row-per-line read-only grid. The constructor builds the grid styles and field layout, and
 * Load then sizes the grid from that layout, so this order is required. SubChangeMode decides
 * which groups are visible and whether F6 can be used, and it reads m_Rireki at m_nRirekiPos in
 * both display modes. Errors are caught in each method, turned into a message with the method name
 * and shown in a box, or returned to the caller through a ref string.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Text;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;

namespace MiteRio
{
    // The part of FRM_DR71_001 that the other two files call and do not hold: the controls
    // the layout creates, the constructor and event wiring, the history types and list, the
    // mode switch, the grid set-up and fill, the move buttons and the voucher search.
    public partial class FRM_DR71_001 : FRM_COM01_001
    {
        /// <summary>
        /// The designer component container, released in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Started and stopped by FRM_DR71_001_EnabledChanged, so it runs exactly while the form is
        /// disabled.
        /// </summary>
        internal MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        /// <summary>
        /// The grid whose only sheet spd1_Main is sized and filled from m_SpdInfo.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread spd1;
        internal FarPoint.Win.Spread.SheetView spd1_Main;
        internal GrapeCity.Win.Editors.DropDownButton DropDownButton1;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Button btnMoveFirst;
        internal System.Windows.Forms.Button btnMoveLast;
        internal System.Windows.Forms.Button btnMoveNext;
        internal System.Windows.Forms.Button btnMovePrevious;
        internal System.Windows.Forms.GroupBox grpBd;
        internal System.Windows.Forms.GroupBox grpHd;
        internal System.Windows.Forms.GroupBox grpKey;
        internal System.Windows.Forms.Label lblDenNo_Title;
        internal System.Windows.Forms.Label lblDenYmd;
        internal System.Windows.Forms.Label lblDenYmd_Title;
        internal System.Windows.Forms.Label lblDenpyoSyu;
        internal System.Windows.Forms.Label lblGaiTesuryo;
        internal System.Windows.Forms.Label lblGaiTesuryo_Title;
        internal System.Windows.Forms.Label lblGokeiKin;
        internal System.Windows.Forms.Label lblGokeiKin_Title;
        internal System.Windows.Forms.Label lblInpManRm;
        internal System.Windows.Forms.Label lblJigyouRm;
        internal System.Windows.Forms.Label lblJigyou_Title;
        internal System.Windows.Forms.Label lblLogFl;
        internal System.Windows.Forms.Label lblMntPcNm;
        internal System.Windows.Forms.Label lblMntPgId;
        internal System.Windows.Forms.Label lblMntYmd;
        internal System.Windows.Forms.Label lblNotice;
        internal System.Windows.Forms.Label lblNyuDenSyuFl_Title;
        internal System.Windows.Forms.Label lblRate;
        internal System.Windows.Forms.Label lblRate_Tani;
        internal System.Windows.Forms.Label lblRate_Title;
        internal System.Windows.Forms.Label lblRirekiCnt;
        /// <summary>
        /// Shows the 1-based history position, set by RefreshRireki as m_nRirekiPos + 1.
        /// </summary>
        internal System.Windows.Forms.Label lblRirekiPos;
        internal System.Windows.Forms.Label lblSetumei;
        internal System.Windows.Forms.Label lblSimeYmd;
        internal System.Windows.Forms.Label lblSimeYmd_Title;
        internal System.Windows.Forms.Label lblTanCd;
        internal System.Windows.Forms.Label lblTanRm;
        internal System.Windows.Forms.Label lblTanto_Title;
        internal System.Windows.Forms.Label lblTegataSite;
        internal System.Windows.Forms.Label lblTegataSite_Title;
        internal System.Windows.Forms.Label lblTekiCd;
        internal System.Windows.Forms.Label lblTekiNm1;
        internal System.Windows.Forms.Label lblTekiNm2;
        internal System.Windows.Forms.Label lblTekiyou_Title;
        internal System.Windows.Forms.Label lblTesuuryoFl;
        internal System.Windows.Forms.Label lblTesuuryoFl_Title;
        internal System.Windows.Forms.Label lblTokskCd;
        internal System.Windows.Forms.Label lblTokskNm;
        internal System.Windows.Forms.Label lblToksk_Title;
        internal System.Windows.Forms.Label lblTuka;
        internal System.Windows.Forms.Label lblTuka_Title;
        internal System.Windows.Forms.Panel pnlBd_Spd;
        internal System.Windows.Forms.Panel pnlBd_Total;
        internal System.Windows.Forms.Panel pnlHd;
        internal System.Windows.Forms.Panel pnlHdLine_1;
        internal System.Windows.Forms.Panel pnlHdLine_3;
        internal System.Windows.Forms.Panel pnlHdLine_7;
        internal System.Windows.Forms.Panel pnlHdLine_UriDen;
        internal System.Windows.Forms.Panel pnlKey;
        internal System.Windows.Forms.Panel pnlNyuDenSyuFl;
        internal System.Windows.Forms.Panel pnlRireki;
        internal System.Windows.Forms.Panel pnlSetumei;
        /// <summary>
        /// The three radio buttons mirror the header's NYUDEN_SYU_FL through Set_radNyuDenSyuFl;
        /// their panel is skipped when controls are enabled or disabled.
        /// </summary>
        internal MiteRio.Ctl_ColorRadio radNyuDenSyuFl_MaeFuri;
        internal MiteRio.Ctl_ColorRadio radNyuDenSyuFl_Maeuke;
        internal MiteRio.Ctl_ColorRadio radNyuDenSyuFl_Normal;
        /// <summary>
        /// Holds the slip number; editing it triggers a lookup in txtDenNo_Validating, and the
        /// Modified flag is what decides whether that lookup runs.
        /// </summary>
        internal MiteRio.Ctl_GcColorText txtDenNo;

        // ---------------------------------------------------------------------------
        //   Types
        // ---------------------------------------------------------------------------

        /// <summary>Screen modes, as in the other history screens (RirekiDsp is 2).</summary>
        private enum MyMode
        {
            /// <summary>
            /// Used when construction or Load fails; it hides every group.
            /// </summary>
            InitErr = 0,    // 初期化エラー
            KeyInp = 1,     // 検索キー入力
            RirekiDsp = 2,  // 履歴表示
            /// <summary>
            /// QuickDsp takes the implicit value 3, and it differs from RirekiDsp by hiding the
            /// navigation panel and keeping F6 unusable.
            /// </summary>
            QuickDsp        // 履歴クイック表示
        }

        /// <summary>Grid fields in the order of the layout's two rows per line.</summary>
        private enum FieldId
        {
            /// <summary>
            /// Each value is the index of the field in m_SpdInfo.Fld, read back through Fld(id).
            /// </summary>
            DENKU_RM,       // 伝区
            KAZEI_RM,       // 税区分
            KOZA_NM,        // 取引口座
            TEG_NO,         // 手形No
            FUR_YMD,        // 振出日
            TEG_YMD,        // 手形期日
            KOZA_SYU_NM,    // 口座種別
            KIN,            // 入金額
            BIKOU,          // 備考
            SIRSK_RM,       // 相殺仕入先
            CHECK_MK,       // マーク
            /// <summary>
            /// Count_Dsp must remain last because it sizes the field array and sets both field
            /// counts in SetSpdInfo.
            /// </summary>
            Count_Dsp
        }

        /// <summary>One line of a receipt slip (D72_NYUKN_BD / DR72_NYUKN_BD_LOG).</summary>
        private struct typBd
        {
            public int LINE_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public string KAZEI_CD;
            public string KAZEI_RM;
            public string KOZA_CD;
            public string KOZA_NM;
            /// <summary>
            /// Comes from the account master join and is 0 when the line has no matching account.
            /// </summary>
            public FKDef.genmKozaSyu KOZA_SYU;
            public string TEG_NO;
            public string FUR_YMD;
            public string TEG_YMD;
            public decimal KIN;
            public string BIKOU;
            public string SIRSK_CD;
            public string SIRSK_RM;
            public int CHECK_MK;
        }

        /// <summary>One version of a receipt slip header (D71_NYUKN_HD / DR71_NYUKN_HD_LOG) with its lines.</summary>
        private struct typHd
        {
            public string KAISYA_CD;
            public int DATA_NO;
            public int DEN_NO;
            public string DEN_YMD;
            public string TOKSK_CD;
            public string TAN_CD;
            public string TAN_RM;
            public string JIGYOU_CD;
            public string JIGYOU_RM;
            public string SIME_YMD;
            public FKDef.genmNyuShaDenSyuFl NYUDEN_SYU_FL;
            public string TEKI_CD;
            public string TEKI_NM1;
            public string TEKI_NM2;
            public string TUKA_CD;
            public decimal RATE;
            public decimal GAI_TESURYO;
            public int IMPORT_FL;
            public FKDef.genmLogKbn LOG_FL;
            public string MNT_YMD;
            public string MNT_PG_ID;
            public string MNT_PC_NM;
            public string INPMAN_RM;
            /// <summary>
            /// Not read from a column: SetToStructHd resets it to 0 and Read_D72_NYUKN_BD adds each
            /// line's KIN.
            /// </summary>
            public decimal GokeiKin;
            /// <summary>
            /// Created empty by SetToStructHd; Read_D72_NYUKN_BD appends to it, so it must exist
            /// before lines are read.
            /// </summary>
            public List<typBd> Bd;
        }

        // ---------------------------------------------------------------------------
        //   Members
        // ---------------------------------------------------------------------------
        private const string C_MSGBOX_TITLE = "入金更新履歴照会";

        /// <summary>
        /// These four style names are registered in SpdMakeNamedStyle and referenced by name in
        /// SetSpdInfo, so the strings must match in both places.
        /// </summary>
        private const string C_STYLENAME_CHK = "styChk";
        private const string C_STYLENAME_TEXT = "styText";
        private const string C_STYLENAME_YMD = "styYmd";
        private const string C_STYLENAME_KIN = "styKin";

        /// <summary>
        /// The grid layout built once by SetSpdInfo in the constructor; SpdInitialize,
        /// SetSpdFromList and Fld all read it afterward.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// The upper row of each line gets this colour and the lower row white, so each two-row
        /// line reads as one band.
        /// </summary>
        private Color m_SpdRowBakcColor_Upper = Color.FromArgb(188, 248, 233);
        private Color m_SpdRowBakcColor_Lower = Color.White;

        /// <summary>
        /// Set at the end of SubChangeMode.
        /// </summary>
        private MyMode m_Mode;
        /// <summary>
        /// Every version of the current slip shown in the history view; m_nRirekiPos indexes into
        /// it.
        /// </summary>
        private List<typHd> m_Rireki = new List<typHd>();
        /// <summary>
        /// A 0-based index into m_Rireki; SubMoveBtnSyori keeps it between 0 and Count - 1, and a
        /// value outside that range makes RefreshRireki and SubChangeMode throw.
        /// </summary>
        private int m_nRirekiPos;
        /// <summary>
        /// The data number of the chosen slip, which separates slips that share a voucher number; 0
        /// means no slip is chosen.
        /// </summary>
        private int m_nDataNo;
        /// <summary>
        /// Set to true when the slip came from the search dialog and to false when that dialog
        /// returned anything other than 0.
        /// </summary>
        private bool m_bAutoDenpyoBox;

        private CLS_M32_Toksk m_clsToksk;
        /// <summary>
        /// Its SIME_TYPE decides whether RefreshRireki shows dates with the weekday; SubModeKeyInp
        /// resets it.
        /// </summary>
        private CLS_M32_Toksk.gtypToksk m_Toksk;

        /// <summary>
        /// Created in Load from the move buttons' font and applied by RefreshRireki, so they are
        /// null until Load runs.
        /// </summary>
        private Font m_fntBold;
        private Font m_fntUnBold;

        // ---------------------------------------------------------------------------
        //   Construction and events
        // ---------------------------------------------------------------------------
        public FRM_DR71_001()
        {
            // Designer controls must exist first, because the style and layout set-up below uses
            // spd1.
            InitializeComponent();

            string strErr_Msg = "";
            try
            {
                Text = lblFrmTitle.Text;
                lblSetumei.Text = "";

                // A failed step returns early with strErr_Msg set, which skips the event wiring
                // and lets finally show the message and set DialogResult to Abort.
                if (SpdMakeNamedStyle(ref strErr_Msg) != 0) return;
                // The layout is built here so SpdInitialize in Load can take the column count from
                // m_SpdInfo.
                if (SetSpdInfo(ref strErr_Msg) != 0) return;

                // The shared connection is passed by ref into the constructor.
                m_clsToksk = new CLS_M32_Toksk(ref FK01.gcnnMain);

                Load += FRM_DR71_001_Load;
                EnabledChanged += FRM_DR71_001_EnabledChanged;
                KeyDown += FRM_DR71_001_KeyDown;
                FormClosing += FRM_DR71_001_FormClosing;
                txtDenNo.KeyDown += txtDenNo_KeyDown;
                txtDenNo.Validating += txtDenNo_Validating;
                txtDenNo.DropDownOpening += txtDenNo_DropDownOpening;
                // All four move buttons share one handler, which tells them apart by reference to
                // the button.
                btnMoveFirst.Click += btnMove_Click;
                btnMovePrevious.Click += btnMove_Click;
                btnMoveNext.Click += btnMove_Click;
                btnMoveLast.Click += btnMove_Click;
            }
            catch (Exception ex)
            {
                // Frame 0 is this method, so the message carries the class and the method name
                // that failed.
                StackFrame st = new StackTrace().GetFrame(0);
                strErr_Msg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                if (strErr_Msg != "")
                {
                    MessageBox.Show(strErr_Msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    DialogResult = DialogResult.Abort;
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            // Only designer components are disposed here; the two fonts made in Load are not
            // released in this method.
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Sets the grid up and enters key input; with a data number as the third extra start
        /// argument (another screen's quick display) that slip is shown at once.
        /// </summary>
        private void FRM_DR71_001_Load(object sender, EventArgs e)
        {
            string strErr_Msg = "";
            bool bCompleted = false;
            try
            {
                // A negative result ends Load with bCompleted still false, so finally switches to
                // InitErr.
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErr_Msg) < 0) return;

                CtlDef.SetShortcuts(this, GcShortcut1, new string[] { }, false);

                // Sizes the grid with the column count that SetSpdInfo produced in the
                // constructor.
                if (SpdInitialize(ref strErr_Msg) != 0) return;

                // Both fonts keep the button's family and size and only add or remove bold, so
                // RefreshRireki can mark which directions still have entries.
                m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
                m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);

                // Needs at least three extra parameters with the third numeric; it is converted to
                // an int and passed on as a data number, and anything else starts key input.
                if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2]))
                    SubModeQuickDsp(Convert.ToInt32(FK01.gstrAddParam[2]));
                else
                    SubModeKeyInp();

                bCompleted = true;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                strErr_Msg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                // Any early return or exception leaves bCompleted false and disables the whole
                // screen; the InitErr mode does not index m_Rireki, so this is safe when it is
                // empty.
                if (!bCompleted)
                    SubChangeMode(MyMode.InitErr);
                if (strErr_Msg != "")
                {
                    // The form is shown first so the message box has a visible owner screen behind
                    // it.
                    Show();
                    MessageBox.Show(strErr_Msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        private void FRM_DR71_001_EnabledChanged(object sender, EventArgs e)
        {
            // While the form is disabled the wait cursor and progress animation run, and they stop
            // when it is enabled again.
            if (Enabled)
            {
                Cursor = Cursors.Default;
                Ani_ProgressRev1.EndDsp();
            }
            else
            {
                Cursor = Cursors.WaitCursor;
                Ani_ProgressRev1.StartDsp();
            }
        }

        /// <summary>Ctrl+Up/Left/Right/Down act as |&lt; &lt; &gt; &gt;|.</summary>
        private void FRM_DR71_001_KeyDown(object sender, KeyEventArgs e)
        {
            Button btn = null;
            switch (e.KeyCode)
            {
                case Keys.Up: btn = btnMoveFirst; break;
                case Keys.Left: btn = btnMovePrevious; break;
                case Keys.Right: btn = btnMoveNext; break;
                case Keys.Down: btn = btnMoveLast; break;
            }
            // Acts only with Ctrl held and an enabled button; for example, Ctrl+Right calls the
            // Next logic, while a plain Right arrow is left to the focused control.
            if (btn != null && e.Control && btn.Enabled)
            {
                e.Handled = true;
                // Focus moves to the button first so the screen shows which move was made.
                btn.Focus();
                SubMoveBtnSyori(btn);
            }
        }

        private void FRM_DR71_001_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Any exception while writing the log or ending the search is swallowed so the form
            // still closes.
            try
            {
                FK01.FK01_WriteOpeLog("終了", "");
                FK03Nyk.EndSansyo();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>The drop-down of the number box opens the voucher search instead (F4).</summary>
        private void txtDenNo_DropDownOpening(object sender, DropDownOpeningEventArgs e)
        {
            // Cancelling stops the box's own drop-down, and the F4 branch then opens the search
            // instead; that branch does nothing while the box is read-only.
            e.Cancel = true;
            txtDenNo_KeyDown(sender, new KeyEventArgs(Keys.F4));
        }

        /// <summary>
        /// Enter shows the history of the number entered (an empty number opens the search
        /// first); F4 or Space open the voucher search and show the chosen slip's history.
        /// </summary>
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            List<FK03Nyk.ReceiptRecord> arrStMst = new List<FK03Nyk.ReceiptRecord>();
            Form owner = this;
            int intRet;
            string dummy = "";

            switch (e.KeyCode)
            {
                case Keys.Enter:
                    e.Handled = true;
                    // Runs the lookup for a typed number first, with a null CancelEventArgs, so
                    // the Enter path below sees either a resolved slip or an empty box.
                    txtDenNo_Validating(sender, null);

                    if (txtDenNo.Text.Trim() == "")
                    {
                        // The search starts with log data included, and only a return of 0 is
                        // treated as a selection, from which the first record is taken.
                        intRet = FK03Nyk.ShowSansyo(ref owner, ref arrStMst, false, false, FK03Nyk.genmFK03NykInitialCond_LogData.Include);
                        // Brings this screen back to the top after the search dialog closes.
                        FK01.FK01_FncToTopGamen(Handle, ref dummy);
                        if (intRet == 0)
                        {
                            SetSelectedSlip(arrStMst[0]);
                            m_bAutoDenpyoBox = true;
                        }
                        else
                            m_bAutoDenpyoBox = false;
                    }

                    // Reached both for a number typed and for one chosen in the search; a
                    // cancelled search leaves the box empty and no history is shown.
                    if (txtDenNo.Text.Trim() != "")
                        SubModeRirekiDsp();
                    break;

                case Keys.F4:
                case Keys.Space:
                    if (!txtDenNo.ReadOnly)
                    {
                        e.Handled = true;
                        // Unlike Enter, F4 and Space always open the search, and the history is
                        // shown only when a slip was picked.
                        intRet = FK03Nyk.ShowSansyo(ref owner, ref arrStMst, false, false, FK03Nyk.genmFK03NykInitialCond_LogData.Include);
                        FK01.FK01_FncToTopGamen(Handle, ref dummy);
                        if (intRet == 0)
                        {
                            SetSelectedSlip(arrStMst[0]);
                            m_bAutoDenpyoBox = true;
                            SubModeRirekiDsp();
                        }
                        else
                            m_bAutoDenpyoBox = false;
                    }
                    break;
            }
        }

        /// <summary>Puts a slip found by the search into the key fields.</summary>
        private void SetSelectedSlip(FK03Nyk.ReceiptRecord rec)
        {
            txtDenNo.Text = Convert.ToString(rec.DEN_NO);
            // Clearing Modified stops the next Validating from looking the number up again and
            // overwriting the data number set here.
            txtDenNo.Modified = false;
            // The data number is kept because one voucher number can match several slips.
            m_nDataNo = rec.DATA_NO;
            lblTokskCd.Text = rec.TOKSK_CD;
            lblTokskNm.Text = rec.TOKSK_NM1 + " " + rec.TOKSK_NM2;
        }

        /// <summary>
        /// An edited number is looked up among the live and logged slips; with more than one
        /// match the user picks one. Not found clears the key fields.
        /// </summary>
        private void txtDenNo_Validating(object sender, CancelEventArgs e)
        {
            string strErr_Msg = "";
            List<FK03Nyk.ReceiptRecord> dataList = new List<FK03Nyk.ReceiptRecord>();

            // Only a user edit triggers a lookup; numbers set by code clear Modified first.
            if (!txtDenNo.Modified) return;

            if (txtDenNo.Text != "" && Information.IsNumeric(txtDenNo.Text))
            {
                // Looks the number up in both live and logged slips, so a deleted slip can still
                // be found.
                int intRet = FK03Nyk.GetDenpyoLstWithLog(Convert.ToInt32(txtDenNo.Text), ref dataList, ref strErr_Msg);
                if (intRet == 0 && dataList.Count > 0)
                {
                    int index = 0;
                    // With one match it is taken directly; with several the picker chooses, and
                    // since its result is not checked, the index it leaves behind is used, which
                    // starts at 0.
                    if (dataList.Count > 1)
                        ShowSansyoForDenNo(dataList, ref index);
                    SetSelectedSlip(dataList[index]);
                }
                else
                {
                    // No match or a failed lookup clears the box, data number and customer labels
                    // together so they never refer to different slips.
                    txtDenNo.Text = "";
                    m_nDataNo = 0;
                    lblTokskCd.Text = "";
                    lblTokskNm.Text = "";
                    // A return of 15 is treated as not found and shows no message; other failures
                    // show the message the lookup returned.
                    if (intRet != 15 && strErr_Msg != "")
                        MessageBox.Show(strErr_Msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
            else
            {
                // Empty or non-numeric input clears the key fields without a lookup.
                txtDenNo.Text = "";
                m_nDataNo = 0;
                lblTokskCd.Text = "";
                lblTokskNm.Text = "";
            }
            // Reset on every exit from the branch above, so the same text is not looked up twice.
            txtDenNo.Modified = false;
        }

        /// <summary>Lets the user pick one of several slips with the same number.</summary>
        private int ShowSansyoForDenNo(List<FK03Nyk.ReceiptRecord> PI_DataLst, ref int PO_SelIdx)
        {
            int iRet = -255;
            string strErrMsg = "";
            try
            {
                // Reset to the first row before the picker runs, so that row is the default.
                PO_SelIdx = 0;
                FK05.gtypFK05ColStyles tColStyles = default(FK05.gtypFK05ColStyles);
                tColStyles.Initialize();
                // The first four columns (data number, deleted mark, voucher number, date) stay
                // fixed while the rest scroll.
                tColStyles.FrozenColCnt = 4;
                // The data-number column gets width 0, so it is carried in the rows without taking
                // space.
                SetColStyle(ref tColStyles.Col_0, "データNo", CellHorizontalAlignment.Right, 0);
                SetColStyle(ref tColStyles.Col_1, "削除", CellHorizontalAlignment.Center, 40);
                SetColStyle(ref tColStyles.Col_2, "伝票No", CellHorizontalAlignment.Right, 70);
                SetColStyle(ref tColStyles.Col_3, "入金日", CellHorizontalAlignment.Center, 80);
                SetColStyle(ref tColStyles.Col_4, "得意先略名", CellHorizontalAlignment.Left, 120);
                SetColStyle(ref tColStyles.Col_5, "担当者略名", CellHorizontalAlignment.Left, 80);
                SetColStyle(ref tColStyles.Col_6, "摘要１", CellHorizontalAlignment.Left, 120);
                SetColStyle(ref tColStyles.Col_7, "摘要２", CellHorizontalAlignment.Left, 120);

                List<FK05.gtypFK05Data> tDataLst = new List<FK05.gtypFK05Data>();
                foreach (FK03Nyk.ReceiptRecord rec in PI_DataLst)
                {
                    FK05.gtypFK05Data tDataWk = default(FK05.gtypFK05Data);
                    tDataWk.Initialize();
                    tDataWk.Fld_0 = Convert.ToString(rec.DATA_NO);
                    // A filled square marks a slip whose log kind is Delete; all others get an
                    // empty square.
                    tDataWk.Fld_1 = rec.LOG_FL == FKDef.genmLogKbn.Delete ? "■" : "□";
                    tDataWk.Fld_2 = Convert.ToString(rec.DEN_NO);
                    tDataWk.Fld_3 = rec.DEN_YMD;
                    // Only an 8-character yyyyMMdd string is reformatted with slashes; null or
                    // other lengths pass through unchanged.
                    if (tDataWk.Fld_3 != null && tDataWk.Fld_3.Length == 8)
                        tDataWk.Fld_3 = Com06.ToYMDFormat(tDataWk.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                    tDataWk.Fld_4 = rec.TOKSK_RM;
                    tDataWk.Fld_5 = rec.TAN_RM;
                    tDataWk.Fld_6 = rec.TEKI_NM1;
                    tDataWk.Fld_7 = rec.TEKI_NM2;
                    tDataLst.Add(tDataWk);
                }
                Form owner = this;
                // Any nonzero result from the picker returns -255; the index it set is still left
                // in PO_SelIdx.
                if (FK05.ShowSansyo(ref owner, "伝票No", tColStyles, tDataLst, ref PO_SelIdx) != 0) return iRet;
                iRet = 0;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                if (strErrMsg != "")
                    MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            return iRet;
        }

        /// <summary>
        /// Each column set through here is made visible.
        /// </summary>
        private static void SetColStyle(ref FK05.gtypFK05ColStyle col, string title, CellHorizontalAlignment align, int width)
        {
            col.Title = title;
            col.HAlign = align;
            col.Width = width;
            col.Visible = true;
        }

        private void btnMove_Click(object sender, EventArgs e)
        {
            SubMoveBtnSyori((Button)sender);
        }

        /// <summary>F6 (クリア) goes back from the history to key input.</summary>
        protected override void SubF6Syori()
        {
            SubModeInit();
        }

        // ---------------------------------------------------------------------------
        //   Modes
        // ---------------------------------------------------------------------------

        /// <summary>Clears the key fields and waits for a voucher number.</summary>
        private void SubModeKeyInp()
        {
            string strErrMsg = "";
            Control focusCtl = null;
            try
            {
                // Resets the slip number, data number, customer labels and customer record
                // together, so nothing from the previous slip stays behind.
                txtDenNo.Text = "";
                txtDenNo.Modified = false;
                m_nDataNo = 0;
                lblTokskCd.Text = "";
                m_Toksk.Initialize(false);
                lblTokskNm.Text = "";
                focusCtl = txtDenNo;
                // Switching to KeyInp hides the header, lines and navigation, so old history
                // values stay on hidden controls until the next display.
                SubChangeMode(MyMode.KeyInp);
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Show comes before Focus, because Focus has no effect on a control of a form
                    // that is not yet shown.
                    Show();
                    if (focusCtl != null && focusCtl.Enabled)
                        focusCtl.Focus();
                    else
                    {
                        // If the number box cannot take focus, the first tab stop in the key panel
                        // gets it instead; any error while focusing is ignored.
                        SelectNextControl(pnlKey, true, true, true, true);
                        ActiveControl.Focus();
                    }
                }
                catch (Exception)
                {
                }
                if (strErrMsg != "")
                    MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>Shows and enables the groups of one mode.</summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            string strErrMsg = "";
            try
            {
                switch (PI_Mode)
                {
                    // Every group is hidden and F6 is unusable, which leaves the screen inert
                    // after a failed start.
                    case MyMode.InitErr:
                        SetGroups(false, false, false, false);
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse);
                        break;
                    case MyMode.KeyInp:
                        SetGroups(true, false, false, false);
                        SetChildCtrlEnabled(pnlKey, true);
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse);
                        break;
                    // The full history view: header, lines and navigation are shown, the key box
                    // is locked, and F6 is offered to go back to key input.
                    case MyMode.RirekiDsp:
                        SetGroups(true, true, true, true);
                        SetChildCtrlEnabled(pnlKey, false);
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse);
                        break;
                    // Shows header and lines without the navigation panel and keeps F6 unusable,
                    // so a quick display stays on one entry.
                    case MyMode.QuickDsp:
                        SetGroups(true, true, true, false);
                        SetChildCtrlEnabled(pnlKey, false);
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse);
                        break;
                    default:
                        strErrMsg = "入力パラメータが不正です。\r\nPI_Mode = " + ((int)PI_Mode).ToString() + "  SubChangeModeプロシージャ";
                        break;
                }
                // Both display modes read m_Rireki at m_nRirekiPos, so the list must be filled and
                // the position valid before switching; otherwise the exception lands in the catch
                // below.
                if ((PI_Mode == MyMode.RirekiDsp || PI_Mode == MyMode.QuickDsp) && m_Rireki[m_nRirekiPos].IMPORT_FL != 0)
                    lblDenpyoSyu.Text = "インポート";
                else
                    lblDenpyoSyu.Text = "";
                m_Mode = PI_Mode;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                if (strErrMsg != "")
                    MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void SetGroups(bool key, bool hd, bool bd, bool rireki)
        {
            grpKey.Enabled = key;
            grpKey.Visible = key;
            grpHd.Enabled = hd;
            grpHd.Visible = hd;
            grpBd.Enabled = bd;
            grpBd.Visible = bd;
            pnlRireki.Enabled = rireki;
            pnlRireki.Visible = rireki;
            // The maintenance program and PC labels follow the header group's visibility.
            lblMntPgId.Visible = hd;
            lblMntPcNm.Visible = hd;
        }

        /// <summary>Enables or disables the input controls in a container; the slip-kind radio panel keeps its own state.</summary>
        private void SetChildCtrlEnabled(Control PI_Container, bool PI_ChildEnabled)
        {
            foreach (Control ctl in PI_Container.Controls)
            {
                // Matches on the exact runtime type name, so only these control classes change;
                // labels and any other type keep their state.
                switch (ctl.GetType().Name)
                {
                    case "Ctl_GcColorText":
                    case "Ctl_GcColorNum":
                    case "Ctl_GcColorDate":
                    case "Ctl_GcColorCombo":
                    case "Ctl_GcCdBox":
                    case "Ctl_ColorCheck":
                    case "Ctl_ColorRadio":
                    case "Button":
                        ctl.Enabled = PI_ChildEnabled;
                        break;
                    case "Panel":
                    case "GroupBox":
                        // Nested panels and group boxes are walked recursively, except the radio
                        // panel, so the slip-kind radios keep their own enabled state.
                        if (ctl.Name != pnlNyuDenSyuFl.Name && ctl.HasChildren)
                            SetChildCtrlEnabled(ctl, PI_ChildEnabled);
                        break;
                }
            }
        }

        private void Set_radNyuDenSyuFl(FKDef.genmNyuShaDenSyuFl PI_NyuDenSyuFl)
        {
            switch (PI_NyuDenSyuFl)
            {
                case FKDef.genmNyuShaDenSyuFl.Maeuke:
                    radNyuDenSyuFl_Maeuke.Checked = true;
                    break;
                case FKDef.genmNyuShaDenSyuFl.MaeFuri:
                    radNyuDenSyuFl_MaeFuri.Checked = true;
                    break;
                // Any value other than the two advance kinds shows Normal.
                default:
                    radNyuDenSyuFl_Normal.Checked = true;
                    break;
            }
        }

        // ---------------------------------------------------------------------------
        //   History
        // ---------------------------------------------------------------------------

        /// <summary>Moves the history position for |&lt; &lt; &gt; &gt;| and redraws; at either end it beeps.</summary>
        private void SubMoveBtnSyori(Button PI_Button)
        {
            string sErrMsg = "";
            try
            {
                if (PI_Button == btnMoveFirst || PI_Button == btnMovePrevious)
                {
                    // For example, at position 0 both First and Previous beep without redrawing.
                    if (m_nRirekiPos <= 0)
                    {
                        Interaction.Beep();
                        return;
                    }
                    // First jumps to 0 and Previous steps back one; with 5 entries at position 3,
                    // Previous gives 2 and First gives 0.
                    m_nRirekiPos = PI_Button == btnMoveFirst ? 0 : m_nRirekiPos - 1;
                }
                else if (PI_Button == btnMoveNext || PI_Button == btnMoveLast)
                {
                    // With 3 entries the last index is 2, so at position 2 Next and Last beep.
                    if (m_nRirekiPos >= m_Rireki.Count - 1)
                    {
                        Interaction.Beep();
                        return;
                    }
                    m_nRirekiPos = PI_Button == btnMoveLast ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
                }
                else
                    return;
                // Only a position change redraws; an error from the redraw is shown by finally.
                RefreshRireki(ref sErrMsg);
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                sErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                if (sErrMsg != "")
                    MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>Shows the history entry at m_nRirekiPos: header, grid, total, position and maintenance labels.</summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            int iRet = -255;
            try
            {
                PO_ErrMsg = "";
                // Copies the struct out of the list, and its Bd reference is shared with the list
                // entry.
                typHd hd = m_Rireki[m_nRirekiPos];

                Set_radNyuDenSyuFl(hd.NYUDEN_SYU_FL);
                // For customers whose SIME_TYPE is Syu, both dates get the weekday appended,
                // formatted in the current culture, after an invariant yyyy/MM/dd part; others get
                // slashes only.
                if (m_Toksk.SIME_TYPE == FKDef.genmSimeType.Syu)
                {
                    DateTime d = Com06.Com06_ToDate(hd.DEN_YMD, Com06.DATESTR_TYPE.YMD);
                    lblDenYmd.Text = d.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + d.ToString("(ddd)");
                    // SIME_YMD passes through Com06_99toDD before it is parsed.
                    DateTime d2 = Com06.Com06_ToDate(Com06.Com06_99toDD(hd.SIME_YMD), Com06.DATESTR_TYPE.YMD);
                    lblSimeYmd.Text = d2.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + d2.ToString("(ddd)");
                }
                else
                {
                    lblDenYmd.Text = Com06.ToYMDFormat(hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(hd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                }
                lblTanCd.Text = hd.TAN_CD;
                lblTanRm.Text = hd.TAN_RM;
                lblJigyouRm.Text = hd.JIGYOU_RM;
                lblTekiCd.Text = hd.TEKI_CD;
                lblTekiNm1.Text = hd.TEKI_NM1;
                lblTekiNm2.Text = hd.TEKI_NM2;
                SetNumericLabelText(lblGaiTesuryo, hd.GAI_TESURYO);
                lblTuka.Text = hd.TUKA_CD;
                SetNumericLabelText(lblRate, hd.RATE);

                // If the grid fill fails, the method returns before the total, position, log kind,
                // font and maintenance labels are updated.
                if (SetSpdFromList(hd.Bd, ref PO_ErrMsg) != 0) return iRet;

                // GokeiKin is the sum of this entry's line amounts, built while the lines were
                // read.
                SetNumericLabelText(lblGokeiKin, hd.GokeiKin);
                lblRirekiPos.Text = Convert.ToString(m_nRirekiPos + 1);
                lblInpManRm.Text = hd.INPMAN_RM;
                lblMntYmd.Text = hd.MNT_YMD;
                // Each log kind has its own text and colour; an unknown value shows (不明) in black.
                switch (hd.LOG_FL)
                {
                    case FKDef.genmLogKbn.Insert:
                        lblLogFl.Text = "新規";
                        lblLogFl.ForeColor = Color.Green;
                        break;
                    case FKDef.genmLogKbn.Update:
                        lblLogFl.Text = "修正後";
                        lblLogFl.ForeColor = Color.Blue;
                        break;
                    case FKDef.genmLogKbn.Delete:
                        lblLogFl.Text = "削除前";
                        lblLogFl.ForeColor = Color.Red;
                        break;
                    case FKDef.genmLogKbn.Cur:
                        lblLogFl.Text = "現在";
                        lblLogFl.ForeColor = Color.Black;
                        break;
                    default:
                        lblLogFl.Text = "(不明)";
                        lblLogFl.ForeColor = Color.Black;
                        break;
                }

                // Bold marks a direction with more entries: at position 0 of 3, First and Previous
                // are plain while Next and Last are bold.
                btnMoveFirst.Font = btnMovePrevious.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
                btnMoveLast.Font = btnMoveNext.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;

                lblMntPgId.Text = hd.MNT_PG_ID;
                lblMntPcNm.Text = hd.MNT_PC_NM;
                iRet = 0;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            return iRet;
        }

        /// <summary>
        /// Compares the current record with the newest log row: 0 when every compared field is
        /// the same, 50 on the first difference, -255 on an error.
        /// </summary>
        private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
        {
            try
            {
                PO_ErrMsg = "";
                // Returns at the first field that differs, so 50 says that something changed but
                // not what.
                if (PI_OneHd1.DEN_YMD != PI_OneHd2.DEN_YMD) return 50;
                // Only codes are compared for customer, staff and office, not their short names,
                // so a renamed master entry does not count as a change.
                if (PI_OneHd1.TOKSK_CD != PI_OneHd2.TOKSK_CD) return 50;
                if (PI_OneHd1.TAN_CD != PI_OneHd2.TAN_CD) return 50;
                if (PI_OneHd1.JIGYOU_CD != PI_OneHd2.JIGYOU_CD) return 50;
                if (PI_OneHd1.SIME_YMD != PI_OneHd2.SIME_YMD) return 50;
                if (PI_OneHd1.NYUDEN_SYU_FL != PI_OneHd2.NYUDEN_SYU_FL) return 50;
                if (PI_OneHd1.TEKI_CD != PI_OneHd2.TEKI_CD) return 50;
                if (PI_OneHd1.TEKI_NM1 != PI_OneHd2.TEKI_NM1) return 50;
                if (PI_OneHd1.TEKI_NM2 != PI_OneHd2.TEKI_NM2) return 50;
                if (PI_OneHd1.TUKA_CD != PI_OneHd2.TUKA_CD) return 50;
                if (PI_OneHd1.RATE != PI_OneHd2.RATE) return 50;
                if (PI_OneHd1.GAI_TESURYO != PI_OneHd2.GAI_TESURYO) return 50;
                if (PI_OneHd1.GokeiKin != PI_OneHd2.GokeiKin) return 50;
                // Lines are compared by list position, so two versions with the same lines in
                // another order count as different.
                if (PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count) return 50;
                for (int i = 0; i < PI_OneHd1.Bd.Count; i++)
                {
                    typBd b1 = PI_OneHd1.Bd[i];
                    typBd b2 = PI_OneHd2.Bd[i];
                    if (b1.LINE_NO != b2.LINE_NO) return 50;
                    if (b1.DENKU_CD != b2.DENKU_CD) return 50;
                    if (b1.KAZEI_CD != b2.KAZEI_CD) return 50;
                    if (b1.KOZA_CD != b2.KOZA_CD) return 50;
                    if (b1.TEG_NO != b2.TEG_NO) return 50;
                    if (b1.FUR_YMD != b2.FUR_YMD) return 50;
                    if (b1.TEG_YMD != b2.TEG_YMD) return 50;
                    if (b1.KIN != b2.KIN) return 50;
                    // BIKOU is compared untrimmed, as SetToStructBd stores it.
                    if (b1.BIKOU != b2.BIKOU) return 50;
                    if (b1.SIRSK_CD != b2.SIRSK_CD) return 50;
                    if (b1.CHECK_MK != b2.CHECK_MK) return 50;
                }
                return 0;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                // A null Bd in either header throws when its Count is read and ends up here.
                return -255;
            }
        }

        /// <summary>A number label: red when negative, the rate with 4 decimals, others with thousands separators.</summary>
        private void SetNumericLabelText(Label PI_Label, object PI_Value)
        {
            if (PI_Label == null) return;
            // Anything not numeric leaves the label empty in black.
            bool isNum = Information.IsNumeric(PI_Value);
            PI_Label.ForeColor = (isNum && Convert.ToDecimal(PI_Value) < 0) ? Color.Red : Color.Black;
            PI_Label.Text = "";
            if (isNum)
                PI_Label.Text = Convert.ToDecimal(PI_Value).ToString(PI_Label.Name == lblRate.Name ? "#0.0000" : "#,##0");
        }

        // ---------------------------------------------------------------------------
        //   Reading
        // ---------------------------------------------------------------------------

        /// <summary>Reads the current lines of a slip (D72_NYUKN_BD) into its header; 15 when none.</summary>
        private int Read_D72_NYUKN_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int iRet = -255;
            DataSet dtsData = null;
            // One struct is reused for every row; each row overwrites all its fields, and Add
            // stores a copy because typBd is a value type.
            typBd oneBd = default(typBd);
            try
            {
                PO_ErrMsg = "";
                StringBuilder strSQL = new StringBuilder();
                strSQL.AppendLine("SELECT ");
                strSQL.AppendLine(" NB.*, ");
                // The left joins with ISNULL keep lines whose codes have no master entry, giving
                // empty names and account type 0.
                strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                strSQL.AppendLine(" ISNULL(ZK.KAZEI_RM, '') AS KAZEI_RM, ");
                strSQL.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ");
                strSQL.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ");
                strSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ");
                strSQL.AppendLine("FROM ");
                strSQL.AppendLine(" D72_NYUKN_BD AS NB ");
                // The master tables are filtered by the logged-in company code, while the lines
                // themselves are filtered by the header's own company code.
                strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON DK.DENKU_CD = NB.DENKU_CD AND DK.KAISYA_CD = @KAISYA_CD ");
                // The tax table join has no company condition.
                strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZK ON (NB.KAZEI_CD = ZK.KAZEI) ");
                strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = NB.KOZA_CD AND KZ.KAISYA_CD = @KAISYA_CD ");
                strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON SR.SIRSK_CD = NB.SIRSK_CD AND SR.KAISYA_CD = @KAISYA_CD ");
                strSQL.AppendLine("WHERE ");
                strSQL.AppendLine(" NB.DATA_NO = @DATA_NO AND ");
                strSQL.AppendLine(" NB.KAISYA_CD = @HD_KAISYA_CD ");
                strSQL.AppendLine("ORDER BY ");
                // Ordering by line number puts the lines in the order the grid and CompareDataList
                // expect.
                strSQL.AppendLine(" NB.LINE_NO ");

                dtsData = new DataSet();
                Com01Def.Com01Err iRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ref dtsData, "",
                    new System.Data.SqlClient.SqlParameter("@KAISYA_CD", FK01.gstrKaiCd),
                    new System.Data.SqlClient.SqlParameter("@DATA_NO", P_OneHd.DATA_NO),
                    new System.Data.SqlClient.SqlParameter("@HD_KAISYA_CD", P_OneHd.KAISYA_CD));
                if (iRtn != Com01Def.Com01Err.Ok)
                {
                    // Inv is returned as 15 with no message, meaning no lines were found.
                    if (iRtn == Com01Def.Com01Err.Inv) return 15;
                    PO_ErrMsg = "入金データボディの読み込みに失敗しました。";
                    return iRet;
                }
                foreach (DataRow dr in dtsData.Tables[0].Rows)
                {
                    DataRow row = dr;
                    SetToStructBd(ref row, ref oneBd);
                    // Adds to whatever GokeiKin already holds, so SetToStructHd must reset the
                    // header first or the total counts twice.
                    P_OneHd.GokeiKin += oneBd.KIN;
                    P_OneHd.Bd.Add(oneBd);
                }
                iRet = 0;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                // The DataSet is disposed on every path once the rows have been copied into
                // structs.
                if (dtsData != null) dtsData.Dispose();
            }
            return iRet;
        }

        private static string Str(DataRow dr, string col)
        {
            // DBNull becomes an empty string, and other values are trimmed.
            return dr[col] is DBNull ? "" : Convert.ToString(dr[col]).Trim();
        }

        /// <summary>
        /// DBNull becomes 0.
        /// </summary>
        private static decimal Dec(DataRow dr, string col)
        {
            return dr[col] is DBNull ? 0m : Convert.ToDecimal(dr[col]);
        }

        /// <summary>
        /// DBNull becomes 0.
        /// </summary>
        private static int Int(DataRow dr, string col)
        {
            return dr[col] is DBNull ? 0 : Convert.ToInt32(dr[col]);
        }

        /// <summary>Copies a header row (current or log) into the struct; the total and lines start empty.</summary>
        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            PO_Struct.KAISYA_CD = Str(PI_dr, "KAISYA_CD");
            PO_Struct.DATA_NO = Int(PI_dr, "DATA_NO");
            PO_Struct.DEN_NO = Int(PI_dr, "DEN_NO");
            PO_Struct.DEN_YMD = Str(PI_dr, "DEN_YMD");
            PO_Struct.TOKSK_CD = Str(PI_dr, "TOKSK_CD");
            PO_Struct.TAN_CD = Str(PI_dr, "TAN_CD");
            PO_Struct.TAN_RM = Str(PI_dr, "TAN_RM");
            PO_Struct.JIGYOU_CD = Str(PI_dr, "JIGYOU_CD");
            PO_Struct.JIGYOU_RM = Str(PI_dr, "JIGYOU_RM");
            PO_Struct.SIME_YMD = Str(PI_dr, "SIME_YMD");
            // The flag is read as an int and cast, so an unknown number passes through and
            // Set_radNyuDenSyuFl shows it as Normal.
            PO_Struct.NYUDEN_SYU_FL = (FKDef.genmNyuShaDenSyuFl)Int(PI_dr, "NYUDEN_SYU_FL");
            PO_Struct.TEKI_CD = Str(PI_dr, "TEKI_CD");
            PO_Struct.TEKI_NM1 = Str(PI_dr, "TEKI_NM1");
            PO_Struct.TEKI_NM2 = Str(PI_dr, "TEKI_NM2");
            PO_Struct.TUKA_CD = Str(PI_dr, "TUKA_CD");
            PO_Struct.RATE = Dec(PI_dr, "RATE");
            PO_Struct.GAI_TESURYO = Dec(PI_dr, "GAI_TESURYO");
            PO_Struct.IMPORT_FL = Int(PI_dr, "IMPORT_FL");
            PO_Struct.LOG_FL = (FKDef.genmLogKbn)Int(PI_dr, "LOG_FL");
            PO_Struct.MNT_PG_ID = Str(PI_dr, "MNT_PG_ID");
            PO_Struct.MNT_PC_NM = Str(PI_dr, "MNT_PC_NM");
            // MNT_YMD is read as a date-time and formatted with the invariant culture, so the
            // label looks the same on any machine setting.
            PO_Struct.MNT_YMD = PI_dr["MNT_YMD"] is DBNull ? "" : Convert.ToDateTime(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo);
            PO_Struct.INPMAN_RM = Str(PI_dr, "INPMAN_RM");
            // The total and line list start empty here, so Read_D72_NYUKN_BD can add to them.
            PO_Struct.GokeiKin = 0;
            PO_Struct.Bd = new List<typBd>();
        }

        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            PO_Struct.LINE_NO = Int(PI_dr, "LINE_NO");
            PO_Struct.DENKU_CD = Str(PI_dr, "DENKU_CD");
            PO_Struct.DENKU_RM = Str(PI_dr, "DENKU_RM");
            PO_Struct.KAZEI_CD = Str(PI_dr, "KAZEI_CD");
            PO_Struct.KAZEI_RM = Str(PI_dr, "KAZEI_RM");
            PO_Struct.KOZA_CD = Str(PI_dr, "KOZA_CD");
            PO_Struct.KOZA_NM = Str(PI_dr, "KOZA_NM");
            // 0 comes from the query's ISNULL when the account is missing, and GetKozaSyuNm shows
            // that as blank.
            PO_Struct.KOZA_SYU = (FKDef.genmKozaSyu)Int(PI_dr, "KOZA_SYU");
            PO_Struct.TEG_NO = Str(PI_dr, "TEG_NO");
            PO_Struct.FUR_YMD = Str(PI_dr, "FUR_YMD");
            PO_Struct.TEG_YMD = Str(PI_dr, "TEG_YMD");
            PO_Struct.KIN = Dec(PI_dr, "KIN");
            // BIKOU is not trimmed, unlike the columns read through Str.
            PO_Struct.BIKOU = PI_dr["BIKOU"] is DBNull ? "" : Convert.ToString(PI_dr["BIKOU"]);
            PO_Struct.SIRSK_CD = Str(PI_dr, "SIRSK_CD");
            PO_Struct.SIRSK_RM = Str(PI_dr, "SIRSK_RM");
            PO_Struct.CHECK_MK = Int(PI_dr, "CHECK_MK");
        }

        // ---------------------------------------------------------------------------
        //   Grid
        // ---------------------------------------------------------------------------

        private int SpdMakeNamedStyle(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // Each call returns -255 on the first failure, leaving the helper's message in
            // PO_ErrMsg for the constructor to show.
            if (SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, ref PO_ErrMsg, true, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) != 0) return -255;
            if (SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, ref PO_ErrMsg, 255, true, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) != 0) return -255;
            if (SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, ref PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, true, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) != 0) return -255;
            // The amount style has 0 decimals and a range of plus or minus 99,999,999,999.
            if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, true, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) != 0) return -255;
            return 0;
        }

        /// <summary>The grid's fields: two rows per line, in the layout's columns.</summary>
        private int SetSpdInfo(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // Each slip line takes two grid rows, with Dan 0 as the upper row and Dan 1 as the
            // lower.
            m_SpdInfo.DanSuu = 2;
            m_SpdInfo.FldCnt_Dsp = (int)FieldId.Count_Dsp;
            // Display and total field counts are equal, so every field is shown.
            m_SpdInfo.FldCnt_All = (int)FieldId.Count_Dsp;
            m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[(int)FieldId.Count_Dsp];
            m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;
            m_SpdInfo.BlankCellValue = "";
            m_SpdInfo.ColCnt_Dsp = 0;
            SetFld(FieldId.DENKU_RM, 0, 0, 1, C_STYLENAME_TEXT, "");
            SetFld(FieldId.KAZEI_RM, 0, 1, 1, C_STYLENAME_TEXT, "");
            // The account name spans three columns of the upper row, over the lower row's note
            // number and the two dates in columns 1 to 3.
            SetFld(FieldId.KOZA_NM, 1, 0, 3, C_STYLENAME_TEXT, "");
            SetFld(FieldId.TEG_NO, 1, 1, 1, C_STYLENAME_TEXT, "");
            SetFld(FieldId.FUR_YMD, 2, 1, 1, C_STYLENAME_YMD, "");
            SetFld(FieldId.TEG_YMD, 3, 1, 1, C_STYLENAME_YMD, "");
            SetFld(FieldId.KOZA_SYU_NM, 4, 0, 1, C_STYLENAME_TEXT, "");
            SetFld(FieldId.KIN, 4, 1, 1, C_STYLENAME_KIN, 0m);
            SetFld(FieldId.BIKOU, 5, 0, 1, C_STYLENAME_TEXT, "");
            SetFld(FieldId.SIRSK_RM, 5, 1, 1, C_STYLENAME_TEXT, "");
            // The check mark in column 6 is the rightmost field, so ColCnt_Dsp ends at 6 + 1 = 7.
            SetFld(FieldId.CHECK_MK, 6, 0, 1, C_STYLENAME_CHK, false);
            // With no hidden fields, the total column count equals the displayed one.
            m_SpdInfo.ColCnt_All = m_SpdInfo.ColCnt_Dsp;
            return 0;
        }

        private void SetFld(FieldId id, int retu, int dan, int colSpan, string style, object newValue)
        {
            SpdComm2.gtypSpdFldInfo f = default(SpdComm2.gtypSpdFldInfo);
            f.Initialize();
            f.Nm = id.ToString();
            f.Retu = retu;
            f.Dan = dan;
            f.ColSpan = colSpan;
            f.IsDisp = true;
            // Every field is marked to be skipped.
            f.IsSkip = true;
            f.CellStyleNm = style;
            f.ValueAsNewRow = newValue;
            m_SpdInfo.Fld[(int)id] = f;
            // ColCnt_Dsp grows to the widest right edge seen, so for example KOZA_NM at 1 with
            // span 3 raises it to 4.
            if (retu + colSpan > m_SpdInfo.ColCnt_Dsp)
                m_SpdInfo.ColCnt_Dsp = retu + colSpan;
        }

        /// <summary>Read-only grid with the layout's columns only and no rows.</summary>
        private int SpdInitialize(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // Read-only with no rows; SetSpdFromList adds rows as needed.
            spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly;
            spd1_Main.ColumnCount = m_SpdInfo.ColCnt_All;
            spd1_Main.RowCount = 0;
            return 0;
        }

        /// <summary>Fills the grid with the lines of one history entry, two rows a line.</summary>
        private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            int iRet = -255;
            try
            {
                PO_ErrMsg = "";
                // For example, 3 lines need 6 rows; a grid with 8 rows is cut to 6, and one with 2
                // is grown by adding rows.
                int newRowCnt = PI_Bd.Count * m_SpdInfo.DanSuu;
                if (spd1_Main.RowCount > newRowCnt)
                    spd1_Main.RowCount = newRowCnt;
                while (spd1_Main.RowCount < newRowCnt)
                {
                    // The first row added on each pass is a line's upper row, so it and the row
                    // after it get the two band colours.
                    int rowline = spd1_Main.RowCount;
                    SpdComm2.AddNewRow(ref m_SpdInfo, ref spd1_Main, rowline, SpdComm2.cellBorderType.Meisai_Top, null);
                    spd1_Main.Cells[rowline, 0, rowline, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Upper;
                    spd1_Main.Cells[rowline + 1, 0, rowline + 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Lower;
                }

                bool changed = false;
                for (int i = 0; i < PI_Bd.Count; i++)
                {
                    // Line i starts at grid row i * 2; line index 2 starts at row 4, so its KIN
                    // (Dan 1, column 4) lands at row 5, column 4.
                    int r = i * m_SpdInfo.DanSuu;
                    typBd bd = PI_Bd[i];
                    // The line number appears only in the row header of the upper row.
                    spd1_Main.RowHeader.Cells[r, 0].Value = bd.LINE_NO;
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.DENKU_RM).Dan, Fld(FieldId.DENKU_RM).Retu, bd.DENKU_RM, ref changed);
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.KAZEI_RM).Dan, Fld(FieldId.KAZEI_RM).Retu, bd.KAZEI_RM, ref changed);
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.KOZA_NM).Dan, Fld(FieldId.KOZA_NM).Retu, bd.KOZA_NM, ref changed);
                    // The account type is stored as an enum and shown as its name through
                    // GetKozaSyuNm.
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.KOZA_SYU_NM).Dan, Fld(FieldId.KOZA_SYU_NM).Retu, GetKozaSyuNm(bd.KOZA_SYU), ref changed);
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.TEG_NO).Dan, Fld(FieldId.TEG_NO).Retu, bd.TEG_NO, ref changed);
                    SpdComm.SetCellValue_Date(spd1_Main, r + Fld(FieldId.FUR_YMD).Dan, Fld(FieldId.FUR_YMD).Retu, bd.FUR_YMD, ref changed);
                    SpdComm.SetCellValue_Date(spd1_Main, r + Fld(FieldId.TEG_YMD).Dan, Fld(FieldId.TEG_YMD).Retu, bd.TEG_YMD, ref changed);
                    SpdComm.SetCellValue_Decimal(spd1_Main, r + Fld(FieldId.KIN).Dan, Fld(FieldId.KIN).Retu, bd.KIN, ref changed);
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.BIKOU).Dan, Fld(FieldId.BIKOU).Retu, bd.BIKOU, ref changed);
                    SpdComm.SetCellValue_String(spd1_Main, r + Fld(FieldId.SIRSK_RM).Dan, Fld(FieldId.SIRSK_RM).Retu, bd.SIRSK_RM, ref changed);
                    // A nonzero CHECK_MK shows as a checked box; the changed flag is collected but
                    // not used afterward.
                    SpdComm.SetCellValue_Boolean(spd1_Main, r + Fld(FieldId.CHECK_MK).Dan, Fld(FieldId.CHECK_MK).Retu, bd.CHECK_MK != 0, ref changed);
                }
                iRet = 0;
            }
            catch (Exception ex)
            {
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            return iRet;
        }

        private SpdComm2.gtypSpdFldInfo Fld(FieldId id)
        {
            // Reads the entry SetSpdInfo stored at the enum's index.
            return m_SpdInfo.Fld[(int)id];
        }

        private static string GetKozaSyuNm(FKDef.genmKozaSyu PI_KozaSyu)
        {
            switch (PI_KozaSyu)
            {
                case FKDef.genmKozaSyu.Futu: return "普通";
                case FKDef.genmKozaSyu.Toza: return "当座";
                // Any account type other than the two named ones, including 0 for a missing
                // account, shows blank.
                default: return "";
            }
        }
    }
}
