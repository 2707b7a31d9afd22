/*
 * Shows the change history of one warehouse slip and lets the user step through its entries. The
 * constructor registers the spread styles and layout, and Load restores the saved window geometry
 * from the program's ini file. Load then reads the added parameters (caller window handle, data
 * number) and chooses either the quick-display mode or the slip-number input mode. A slip number
 * typed into txtDenNo or picked from the slip list sets m_nDataNo and switches to history display.
 * RefreshRireki paints the entry m_Rireki[m_nRirekiPos] into the header labels, the spread (via
 * SetSpdFromList) and the footer. The move buttons and Ctrl+arrow keys change m_nRirekiPos and
 * repaint; helpers return 0 on success and -255 on failure, with the text in their ref message.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    // 入出庫更新履歴照会: コンストラクタ、ロード／クローズ、イベント処理、履歴の画面表示
    public partial class FRM_DR41_001 : FRM_COM01_001
    {
        /// <summary>
        /// Fields are reset before any setup, so later code starts with an empty history list, data
        /// number 0 and no caller handle; if setup reports an error, DialogResult becomes Abort.
        /// </summary>
        public FRM_DR41_001()
        {
            // この呼び出しは、Windows フォーム デザイナに必要です。
            InitializeComponent();

            // sErrInfo also serves as the failure flag: the finally block reacts only when it is
            // non-empty, so a helper that fails without setting text produces no message.
            string sErrInfo = "";
            m_Rireki = new List<typHd>();
            m_SpdRowBakcColor_Upper = FK01.gcolorLightBlue;
            m_SpdRowBakcColor_Lower = Color.White;
            m_bAutoDenpyoBox = false;
            m_nDataNo = 0;
            m_Yobidasimoto_Handle = 0;

            try
            {
                Text = lblFrmTitle.Text;
                lblSetumei.Text = "";   // 説明文ブランク

                SetNrmCtlProperty();    // 共通設定

                // Named styles are registered before SetSpdInfo, and each step stops the sequence
                // on its first nonzero return.
                if (SpdMakeNamedStyle(ref sErrInfo) != 0)
                    return;

                if (SetSpdInfo(ref sErrInfo) != 0)
                    return;
            }
            catch (Exception ex)
            {
                // Frame 0 is this method's own frame, so the message ends with this class name and
                // method name.
                StackFrame st = new StackTrace().GetFrame(0);
                sErrInfo = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            }
            finally
            {
                if (sErrInfo != "")
                {
                    MessageBox.Show(sErrInfo, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    DialogResult = DialogResult.Abort;
                }
            }
        }

        /// <summary>
        /// Steps run in a fixed order and any early return leaves bFormInitialized false, so
        /// finally switches to the InitErr mode; a message box appears only if some step wrote
        /// PL_ErrMsg.
        /// </summary>
        private void FRM_DR41_001_Load(object sender, EventArgs e)
        {
            int nRet;
            string PL_ErrMsg = "";
            string strKey = "";
            bool bFormInitialized = false;

            try
            {
                // Only a negative result stops loading here; zero or positive results continue.
                nRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref PL_ErrMsg);
                if (nRet < 0)
                    return;

                if (SetShortcutsAll(ref PL_ErrMsg) != 0)
                    return;

                if (DispSetting_By_DenpyoKinou(ref PL_ErrMsg) != 0)
                    return;

                if (ShrinkHeaderPanel(ref PL_ErrMsg) != 0)
                    return;

                // スプレッドを初期化
                if (SpdInitialize(ref PL_ErrMsg) != 0)
                    return;

                // 前回のウィンドウ状態・位置・大きさ
                if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "WindowState", ref strKey) == 0 && Information.IsNumeric(strKey))
                {
                    // The saved value is the integer form of FormWindowState, e.g. "2" restores
                    // Maximized without touching position or size, a saved Minimized is ignored so
                    // the form opens normally at its default place, and any other value restores
                    // each of left, top, width and height independently when numeric.
                    switch ((FormWindowState)Conversions.ToInteger(strKey))
                    {
                        case FormWindowState.Minimized:
                            break;
                        case FormWindowState.Maximized:
                            WindowState = FormWindowState.Maximized;
                            break;
                        default:
                            if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenLeft", ref strKey) == 0 && Information.IsNumeric(strKey))
                                Left = Conversions.ToInteger(strKey);
                            if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenTop", ref strKey) == 0 && Information.IsNumeric(strKey))
                                Top = Conversions.ToInteger(strKey);
                            if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenWidth", ref strKey) == 0 && Information.IsNumeric(strKey))
                                Width = Conversions.ToInteger(strKey);
                            if (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Name, "GamenHeight", ref strKey) == 0 && Information.IsNumeric(strKey))
                                Height = Conversions.ToInteger(strKey);
                            break;
                    }
                }

                // 履歴移動ボタンの強調用フォント
                m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
                // btnMoveFirst is created with a bold font, so XOR clears the bold flag here while
                // the OR above keeps it; RefreshRireki swaps these two fonts.
                m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style ^ FontStyle.Bold);

                // ----- 起動元画面ハンドル（追加引数1）
                if (FK01.gstrAddParam.Length >= 2 && Information.IsNumeric(FK01.gstrAddParam[1]))
                    m_Yobidasimoto_Handle = Conversions.ToInteger(FK01.gstrAddParam[1]);

                // 追加引数2にデータNoがあれば簡易表示、なければ伝票No入力から
                if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2]))
                {
                    SubModeQuickDsp(Conversions.ToInteger(FK01.gstrAddParam[2]));
                    FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text);
                }
                else
                {
                    SubModeKeyInp();
                }
                bFormInitialized = true;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PL_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                if (!bFormInitialized)
                    SubChangeMode(MyMode.InitErr);

                if (PL_ErrMsg != "")
                {
                    // The form is shown first so the message box opens over a visible window.
                    Show();
                    MessageBox.Show(PL_ErrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Long-running work only has to toggle Enabled: disabling shows the wait cursor and
        /// progress animation, and re-enabling removes both.
        /// </summary>
        private void FRM_DR41_001_EnabledChanged(object sender, EventArgs e)
        {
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

        private void FRM_DR41_001_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Ctrl combinations act; Ctrl+Up, Left, Right and Down map to first, previous,
            // next and last.
            if (!e.Control)
                return;

            Button btn = null;
            switch (e.KeyCode)
            {
                case Keys.Up: btn = btnMoveFirst; break;        // 先頭へ
                case Keys.Left: btn = btnMovePrevious; break;   // 前へ
                case Keys.Right: btn = btnMoveNext; break;      // 次へ
                case Keys.Down: btn = btnMoveLast; break;       // 最後へ
            }
            // A disabled button ignores its shortcut; the key is marked handled and focus moves to
            // the button as a click would before the same move logic runs.
            if (btn != null && btn.Enabled)
            {
                e.Handled = true;
                btn.Focus();
                SubMoveBtnSyori(btn);
            }
        }

        /// <summary>
        /// Closing logs, ends the slip lookup, saves geometry and raises the caller in that order;
        /// any exception is swallowed so closing always proceeds.
        /// </summary>
        private void FRM_DR41_001_FormClosing(object sender, FormClosingEventArgs e)
        {
            string strTopGamen = "";
            try
            {
                FK01.FK01_WriteOpeLog("終了", "");

                FK03Nsk.EndSansyo();

                // Geometry is saved even when minimized or maximized; Load uses the position and
                // size only when the saved state is neither of those.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "WindowState", Conversions.ToString((int)WindowState));
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "GamenLeft", Conversions.ToString(Left));
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "GamenTop", Conversions.ToString(Top));
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "GamenWidth", Conversions.ToString(Width));
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Name, "GamenHeight", Conversions.ToString(Height));

                // Zero means no caller handle was passed at startup.
                if (m_Yobidasimoto_Handle != 0)
                    FK01.FK01_FncToTopGamenEx(new IntPtr(m_Yobidasimoto_Handle), ref strTopGamen);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>直接入力のドロップダウンは開かず、F4（参照）と同じ動作を行なう</summary>
        private void NrmCtrl_DropDownOpening(object sender, DropDownOpeningEventArgs e)
        {
            // The dropdown never opens; for txtDenNo the event is handled as an F4 press, other
            // senders just lose the dropdown.
            e.Cancel = true;
            if (((Control)sender).Name == txtDenNo.Name)
                txtDenNo_KeyDown(sender, new KeyEventArgs(Keys.F4));
        }

        private void NrmCtl_GotFocus(object sender, EventArgs e)
        {
            // Shows the description for whichever control received focus, keyed by its name.
            ShowSetumei(((Control)sender).Name, -1, -1);
        }

        private void spd1_GotFocus(object sender, EventArgs e)
        {
            ShowSetumei(((Control)sender).Name, -1, -1);
        }

        /// <summary>伝票No: Enter で履歴表示（空なら伝票一覧）、Space/F4 で伝票一覧</summary>
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            string strErrMsg = "";
            string strTopGamen = "";
            List<FK03Nsk.WarehouseSlipRow> lstOutDenpyo = new List<FK03Nsk.WarehouseSlipRow>();
            // The lookup dialog takes its owner by ref, so this form is held in a local variable.
            Form owner = this;

            switch (e.KeyCode)
            {
                case Keys.Enter:
                    e.Handled = true;
                    // A blank Enter is handled the same as F4 and opens the slip list.
                    if (txtDenNo.Text.Trim() == "")
                    {
                        // 何も入力されていない場合、検索
                        txtDenNo_KeyDown(sender, new KeyEventArgs(Keys.F4));
                        return;
                    }

                    // 入力された伝票Noのデータ（履歴を含む）
                    m_nDataNo = 0;
                    if (Information.IsNumeric(txtDenNo.Text))
                    {
                        // MaxLength 9 keeps a plain digit entry at most 999,999,999, below the int
                        // limit of 2,147,483,647.
                        int nRet = FK03Nsk.GetDenpyoLstWithLog(Conversions.ToInteger(txtDenNo.Text), ref lstOutDenpyo, ref strErrMsg);
                        if (nRet == 0 && lstOutDenpyo.Count > 0)
                            m_nDataNo = lstOutDenpyo[0].DATA_NO;
                        else if (nRet < 0)
                        {
                            MessageBox.Show(strErrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                            return;
                        }
                    }
                    // m_bAutoDenpyoBox records whether the slip came from the list (true) or was
                    // typed (false).
                    m_bAutoDenpyoBox = false;
                    txtDenNo.Modified = false;
                    SubModeRirekiDsp();
                    break;

                case Keys.Space:
                case Keys.F4:
                    // For a read-only box the key is left unhandled, so it is processed normally.
                    if (txtDenNo.ReadOnly)
                        return;
                    e.Handled = true;

                    // 伝票一覧
                    int nSel = FK03Nsk.ShowSansyo(ref owner, ref lstOutDenpyo, false, false, FK03Nsk.genmFK03NskInitialCond_LogData.Include);
                    // The lookup dialog can leave another window on top, so this form is raised
                    // back before the result is used.
                    FK01.FK01_FncToTopGamen(Handle, ref strTopGamen);
                    // Only a return of 0 counts as a selection, and its first row supplies the
                    // slip number and data number.
                    if (nSel == 0)
                    {
                        txtDenNo.Text = Conversions.ToString(lstOutDenpyo[0].SlipNo);
                        txtDenNo.Modified = false;
                        m_nDataNo = lstOutDenpyo[0].DATA_NO;
                        m_bAutoDenpyoBox = true;
                        SubModeRirekiDsp();
                    }
                    else
                    {
                        m_bAutoDenpyoBox = false;
                    }
                    break;
            }
        }

        private void btnMove_Click(object sender, EventArgs e)
        {
            SubMoveBtnSyori((Button)sender);
        }

        /// <summary>
        /// F6 returns the screen to its initial mode.
        /// </summary>
        protected override void SubF6Syori()
        {
            SubModeInit();
        }

        /// <summary>伝票No欄の初期設定</summary>
        private void SetNrmCtlProperty()
        {
            txtDenNo.Format = FK01.gusrEditerCharSet_DenNo.Format;
            txtDenNo.ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode;
            txtDenNo.MaxLength = 9;

            // Applies drop handling to every control inside the key group box.
            InitChildCtrlAllowDrop(grpKey);
        }

        /// <summary>スプレッド用　名前付きスタイル設定</summary>
        private int SpdMakeNamedStyle(ref string PO_ErrMsg)
        {
            // Every style must register for success; the first failure returns -255 with the
            // library's message, leaving later styles unregistered.
            int nRtn = -255;
            try
            {
                PO_ErrMsg = "";
                if (SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, ref PO_ErrMsg, true, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, ref PO_ErrMsg, 255, true, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, ref PO_ErrMsg, 255, true, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, ref PO_ErrMsg, 255, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, ref PO_ErrMsg, DateTimeFormat.ShortDate, true, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) != 0) return nRtn;
                // Amount cells span ±99,999,999,999 and the integer styles ±999,999,999; the
                // hide-zero style differs from the integer one only in the flag after the message
                // and in LeadingZero.No.
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, true, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, false, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, false, ref PO_ErrMsg, false, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) != 0) return nRtn;
                // The quantity, weight and unit price styles take their digit counts from the FK01
                // display settings in the position where the amount and integer styles pass 0.
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, true, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, true, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) != 0) return nRtn;
                if (SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, true, ref PO_ErrMsg, true, true, true, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) != 0) return nRtn;
                nRtn = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            return nRtn;
        }

        /// <summary>履歴の内容（m_Rireki[m_nRirekiPos]）を画面に表示する</summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            // Requires m_nRirekiPos to index m_Rireki; an out-of-range position throws and comes
            // back as an error message.
            int nRtn = -255;
            try
            {
                PO_ErrMsg = "";
                typHd oneHd = m_Rireki[m_nRirekiPos];

                // ヘッダー部
                lblDenYmd.Text = Com06.ToYMDFormat(oneHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblOutYmd.Text = Com06.ToYMDFormat(oneHd.OUT_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblInYmd.Text = Com06.ToYMDFormat(oneHd.IN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblIdoSoukoCd.Text = oneHd.IDOSOUKO_CD;
                lblIdoSoukoRm.Text = oneHd.IDOSOUKO_RM;
                lblTanCd.Text = oneHd.TAN_CD;
                lblTanRm.Text = oneHd.TAN_RM;
                lblJigyouRm.Text = oneHd.JIGYOU_RM;
                lblTekiCd.Text = oneHd.TEKI_CD;
                lblTekiNm1.Text = oneHd.TEKI_NM1;
                lblTekiNm2.Text = oneHd.TEKI_NM2;

                // 明細部
                if (SetSpdFromList(oneHd.Bd, ref PO_ErrMsg) != 0)
                    return nRtn;

                // フッダー部
                SetNumericLabelText(lblGokeiSur, oneHd.GokeiSur);

                // The position label is 1-based, e.g. index 0 displays "1".
                lblRirekiPos.Text = Conversions.ToString(m_nRirekiPos + 1);
                lblInpManRm.Text = oneHd.INPMAN_RM;
                // MNT_YMD keeps its first 19 characters; a shorter value throws, and the labels
                // below keep their previous values.
                lblMntYmd.Text = oneHd.MNT_YMD.Substring(0, 19);

                // The log kind chooses a label and colour: Insert green, Update blue, Delete red,
                // current and unknown kinds black.
                switch (oneHd.LOG_FL)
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

                // 移動できる向きのボタンを太字に
                btnMoveFirst.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
                btnMovePrevious.Font = btnMoveFirst.Font;
                btnMoveLast.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;
                btnMoveNext.Font = btnMoveLast.Font;

                lblMntPgId.Text = oneHd.MNT_PG_ID;
                lblMntPcNm.Text = oneHd.MNT_PC_NM;

                nRtn = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            return nRtn;
        }

        /// <summary>明細部のSpread表示処理</summary>
        private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            // Each detail occupies a block of DanSuu rows starting at p, and each field is placed
            // at row p + Dan, column Retu from its layout entry.
            int nRtn = -255;
            try
            {
                PO_ErrMsg = "";

                // 行数調整
                if (SpdResizeRowCount(PI_Bd.Count, ref PO_ErrMsg) != 0)
                    return nRtn;

                SheetView sh = spd1_Main;
                bool chg = false;
                for (int nLoop = 0; nLoop < PI_Bd.Count; nLoop++)
                {
                    // For example, with DanSuu 2 the third detail (nLoop 2) starts at row 4, and a
                    // field with Dan 1 and Retu 3 goes to cell (5, 3).
                    int p = nLoop * m_SpdInfo.DanSuu;    // 行先頭位置
                    typBd bd = PI_Bd[nLoop];

                    // The line number goes into the row header of the block's first row only.
                    sh.RowHeader.Cells[p, 0].Value = bd.LINE_NO;

                    SetStr(sh, p, fldId.high_col, bd.DENKU_RM);
                    SetStr(sh, p, fldId.low_col, bd.HIN_CD);
                    SetStr(sh, p, fldId.lblLotNo_Title, bd.HIN_NM1);
                    SetStr(sh, p, fldId.lblCarCd_Title, bd.KIKAKU);
                    SetStr(sh, p, fldId.lblCarNm, bd.SOUKO_CD);
                    SetStr(sh, p, fldId.lblKikakuRm, bd.SOUKO_RM);
                    SetStr(sh, p, fldId.lblOrderNo_Title, bd.LOT_NO);
                    SpdComm.SetCellValue_Integer(sh, p + Fld(fldId.lblOrderNo).Dan, Fld(fldId.lblOrderNo).Retu, bd.LOT_RENBAN, ref chg);
                    SpdComm.SetCellValue_Date(sh, p + Fld(fldId.lblRiYmd_Title).Dan, Fld(fldId.lblRiYmd_Title).Retu, bd.SELL_BY_YMD, ref chg);
                    SetStr(sh, p, fldId.lblDenKu_Title, bd.G_TANKA_FL);

                    // 入数・ケースは入数ケース機能を使うときだけ
                    if (FK01.gunyUSE_IRISU_CASE == (int)FKDef.genmKyokaKbn.Ari)
                    {
                        SetDec(sh, p, fldId.lblGenkaKin_Title, bd.IRI_SUR);
                        SetDec(sh, p, fldId.lblGenkaKin, bd.CASE_SUR);
                    }

                    SetDec(sh, p, fldId.lblJuryo_Title, bd.JUR);
                    SetStr(sh, p, fldId.lblPcs_Title, bd.Hin_JUR_TANI_NM);
                    SetDec(sh, p, fldId.lblSurPcs_Title, bd.SUR);
                    SetStr(sh, p, fldId.lblPcs, bd.TANI_NM);
                    SetDec(sh, p, fldId.lblTanka, bd.TANKA);
                    SetDec(sh, p, fldId.lblKin, bd.KIN);
                    SetStr(sh, p, fldId.lblBikou1_Title, bd.BIKOU);
                    SetStr(sh, p, fldId.lblBikou1, bd.BIKOU2);
                    SpdComm.SetCellValue_Boolean(sh, p + Fld(fldId.lblKakuteiCd).Dan, Fld(fldId.lblKakuteiCd).Retu, bd.CHECK_MK != 0, ref chg);
                }

                nRtn = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            return nRtn;
        }

        /// <summary>
        /// Indexes the layout array by the enum's integer value, so fldId must be in the same order
        /// as m_SpdInfo.Fld.
        /// </summary>
        private SpdComm2.gtypSpdFldInfo Fld(fldId PI_Fld)
        {
            return m_SpdInfo.Fld[(int)PI_Fld];
        }

        private void SetStr(SheetView PI_Sheet, int PI_Pos, fldId PI_Fld, string PI_Value)
        {
            // The change flag from the cell setter is discarded.
            bool chg = false;
            SpdComm.SetCellValue_String(PI_Sheet, PI_Pos + Fld(PI_Fld).Dan, Fld(PI_Fld).Retu, PI_Value, ref chg);
        }

        private void SetDec(SheetView PI_Sheet, int PI_Pos, fldId PI_Fld, decimal PI_Value)
        {
            bool chg = false;
            SpdComm.SetCellValue_Decimal(PI_Sheet, PI_Pos + Fld(PI_Fld).Dan, Fld(PI_Fld).Retu, PI_Value, ref chg);
        }

        /// <summary>明細部の行数を明細件数に合わせる（1明細 = DanSuu 行）</summary>
        private int SpdResizeRowCount(int PI_LineCnt, ref string PO_ErrMsg)
        {
            // Resizes to PI_LineCnt × DanSuu rows: extra rows are cut off, and missing rows are
            // added block by block from the current end.
            int nRtn = -255;
            try
            {
                PO_ErrMsg = "";
                int nRowCountAfter = PI_LineCnt * m_SpdInfo.DanSuu;

                // Zero details give zero rows; an equal count falls through to the loop, which
                // then does nothing.
                if (spd1_Main.RowCount > nRowCountAfter)
                {
                    spd1_Main.RowCount = nRowCountAfter;
                }
                else
                {
                    int nLoop = spd1_Main.RowCount;
                    while (nLoop < nRowCountAfter)
                    {
                        SheetView sh = spd1_Main;
                        // After each call the loop reads RowCount back, so it advances by however
                        // many rows AddNewRow added; e.g. 3 details with DanSuu 2 grow from 2 rows
                        // by adding at row 2 and then row 4.
                        SpdComm2.AddNewRow(ref m_SpdInfo, ref sh, nLoop, SpdComm2.cellBorderType.Meisai_Top);

                        // 行単位で背景色をセット
                        spd1_Main.Cells[nLoop, 0, nLoop, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Upper;
                        spd1_Main.Cells[nLoop + 1, 0, nLoop + 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Lower;

                        nLoop = spd1_Main.RowCount;
                    }
                }
                nRtn = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            return nRtn;
        }

        /// <summary>履歴移動ボタンの処理</summary>
        private void SubMoveBtnSyori(Button PI_Button)
        {
            // At either end of the history the press only beeps and the position stays put; an
            // unrecognised button returns silently.
            string sErrMsg = "";
            try
            {
                string sName = PI_Button.Name;
                if (sName == btnMoveFirst.Name || sName == btnMovePrevious.Name)
                {
                    if (m_nRirekiPos <= 0)
                    {
                        Interaction.Beep();
                        return;
                    }
                    m_nRirekiPos = sName == btnMoveFirst.Name ? 0 : m_nRirekiPos - 1;
                }
                else if (sName == btnMoveNext.Name || sName == btnMoveLast.Name)
                {
                    if (m_nRirekiPos >= m_Rireki.Count - 1)
                    {
                        Interaction.Beep();
                        return;
                    }
                    // With 5 entries at index 4, next or last beeps; from index 2, next gives 3
                    // and last gives 4.
                    m_nRirekiPos = sName == btnMoveLast.Name ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
                }
                else
                {
                    return;
                }

                // RefreshRireki writes its error text into sErrMsg, which the finally block then
                // shows.
                RefreshRireki(ref sErrMsg);
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                sErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                if (sErrMsg != "")
                    MessageBox.Show(sErrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }
}
