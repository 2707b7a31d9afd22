/*
 * Loads the saved versions of one deposit slip and shows them on the form, either for browsing
 * from a typed slip number or as a read-only view of one data number. Both entry paths first clear
 * the shared m_Rireki list. They then run a check routine that appends log rows oldest-first and,
 * on the browsing path, appends the live header last. That routine also looks up the customer into
 * m_Toksk, and the labels and grid are then filled from the chosen entry. Each header read also
 * loads its body lines, and the log body reader sums their amounts into GokeiKin. Failures come
 * back as -255 with text in a ref string, which the UI methods show in a message box after focus
 * is restored.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_DR71_001 : FRM_COM01_001
    {
        /// <summary>
        /// Browsing entry point: resets state, builds the version list through ErrCheck_1, fills
        /// the customer header labels from the entry at m_nRirekiPos and switches to RirekiDsp
        /// mode. Any early return still passes through finally, which re-enables the form and shows
        /// whatever text was set.
        /// </summary>
        private void SubModeRirekiDsp()
        {
            string text = "";
            Control control = null;
            try
            {
                // The operation log entry is written before any validation, so it is recorded even
                // when the lookup then fails.
                FK01.FK01_WriteOpeLog("表示", "入金No: " + txtDenNo.Text + ",  得意先コード: " + lblTokskCd.Text);

                // The form is disabled for the whole load and re-enabled only in finally, so every
                // return path, including the early ones, unlocks it again.
                Enabled = false;

                // The loaders below append to m_Rireki, so the list must be emptied first or
                // entries from a previous slip would mix in.
                HensuuClear_On_DataInput();

                // On failure ErrCheck_1 sets both the control to focus and the message, and both
                // are consumed in finally.
                if (ErrCheck_1(ref control, ref text) != 0) return;

                // m_nRirekiPos was set by ErrCheck_1 to the last entry, so the newest version is
                // shown first.
                lblTokskCd.Text = m_Rireki[m_nRirekiPos].TOKSK_CD;
                Label label = lblTokskNm;
                // An empty trimmed customer code is how the display detects that the master row
                // was not found, which ErrCheck_1 tolerates for result 15.
                if (Strings.Trim(m_Toksk.CD) == "")
                {
                    label.ForeColor = Color.Red;
                    label.Text = "（得意先マスタが削除されています）";
                }
                else
                {
                    label.ForeColor = Color.Black;
                    label.Text = Strings.Trim(m_Toksk.NM1) + " " + Strings.Trim(m_Toksk.NM2);
                }

                lblTegataSite.Text = Conversions.ToString(m_Toksk.TEGATA_SITE) + "日";
                Label label2 = lblTesuuryoFl;
                label2.Text = (m_Toksk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou) ? "先方負担" : "当方負担";

                // The count is read after ErrCheck_1 has possibly dropped a trailing entry, so it
                // matches what can be browsed.
                lblRirekiCnt.Text = Conversions.ToString(m_Rireki.Count);

                lblNotice.Visible = false;

                // RefreshRireki fills the per-entry details; a nonzero result leaves text for the
                // message box and skips the mode change.
                if (RefreshRireki(ref text) != 0) return;

                SubChangeMode(MyMode.RirekiDsp);
                // Focus goes to the previous-entry button only on full success; otherwise control
                // keeps whatever ErrCheck_1 chose, or stays null.
                control = btnMovePrevious;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                // Frame 0 is this method itself, so the message names the form type and the method
                // where the exception was caught.
                StackFrame frame = new StackTrace().GetFrame(0);
                text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                Enabled = true;
                try
                {
                    // A disabled or missing target falls back to the first focusable control
                    // inside pnlHd.
                    if (control != null && control.Enabled)
                        control.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                }
                catch (Exception ex3)
                {
                    // Focus errors are swallowed so the pending message below is still shown.
                    ProjectData.SetProjectError(ex3);
                    Exception ex4 = ex3;
                    ProjectData.ClearProjectError();
                }
                // The message box is raised last, after the form is enabled and focused, so it
                // appears over a usable form.
                if (text != "")
                    MessageBox.Show(text, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Read-only view of one data number: loads only the entry at index 0, fills every header
        /// label and the grid from it, and switches to QuickDsp. flag marks success; if it was
        /// never set, finally switches to InitErr instead.
        /// </summary>
        private void SubModeQuickDsp(int PI_DataNo)
        {
            string text = "";
            Control control = null;
            bool flag = false;
            try
            {

                Enabled = false;
                HensuuClear_On_DataInput();

                // m_nDataNo must be set before ErrCheck_QuickDsp, which reads the data number from
                // this field rather than from a parameter.
                m_nDataNo = PI_DataNo;

                if (ErrCheck_QuickDsp(ref text) != 0) return;

                // Index 0 is either the live header or, when that is absent, the first deleted log
                // row found by ErrCheck_QuickDsp.
                typHd typHd = m_Rireki[0];
                txtDenNo.Text = Conversions.ToString(typHd.DEN_NO);
                // The notice is shown only when the loaded entry's LOG_FL is the Delete value,
                // that is when it came from the deleted-only log read.
                lblNotice.Visible = (typHd.LOG_FL == FKDef.genmLogKbn.Delete);
                lblTokskCd.Text = typHd.TOKSK_CD;
                Label label = lblTokskNm;
                if (Strings.Trim(m_Toksk.CD) == "")
                {
                    label.ForeColor = Color.Red;
                    label.Text = "（得意先マスタが削除されています）";
                }
                else
                {
                    label.ForeColor = Color.Black;
                    label.Text = Strings.Trim(m_Toksk.NM1) + " " + Strings.Trim(m_Toksk.NM2);
                }
                Set_radNyuDenSyuFl(typHd.NYUDEN_SYU_FL);

                typHd = default(typHd);

                typHd = m_Rireki[0];
                // For this closing type the date gets the day-of-week name appended from the
                // current culture, e.g. "2024/03/15(Fri)" under an English culture; other types
                // use the plain slash format.
                if (m_Toksk.SIME_TYPE == FKDef.genmSimeType.Syu)
                {
                    DateTime dateTime = Com06.Com06_ToDate(typHd.DEN_YMD, Com06.DATESTR_TYPE.YMD);
                    lblDenYmd.Text = dateTime.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + dateTime.ToString("(ddd)");
                }
                else
                    lblDenYmd.Text = Com06.ToYMDFormat(typHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);

                if (m_Toksk.SIME_TYPE == FKDef.genmSimeType.Syu)
                {
                    // SIME_YMD goes through Com06_99toDD before conversion, in both formatting
                    // branches.
                    DateTime dateTime2 = Com06.Com06_ToDate(Com06.Com06_99toDD(typHd.SIME_YMD), Com06.DATESTR_TYPE.YMD);
                    lblSimeYmd.Text = dateTime2.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) + dateTime2.ToString("(ddd)");
                }
                else
                    lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(typHd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);

                lblTanCd.Text = typHd.TAN_CD;
                lblTanRm.Text = typHd.TAN_RM;
                lblJigyouRm.Text = typHd.JIGYOU_RM;
                lblTegataSite.Text = Conversions.ToString(m_Toksk.TEGATA_SITE) + "日";
                Label label2 = lblTesuuryoFl;
                label2.Text = ((m_Toksk.TESUURYO_FL != FKDef.genmTesuuryoFl.Senpou) ? "当方負担" : "先方負担");
                lblTekiCd.Text = typHd.TEKI_CD;
                lblTekiNm1.Text = typHd.TEKI_NM1;
                lblTekiNm2.Text = typHd.TEKI_NM2;
                SetNumericLabelText(lblGaiTesuryo, typHd.GAI_TESURYO);
                lblTuka.Text = typHd.TUKA_CD;
                SetNumericLabelText(lblRate, typHd.RATE);
                typHd = default(typHd);

                // The body lines were loaded together with the header; a nonzero result leaves
                // flag false, so finally switches to InitErr.
                if (SetSpdFromList(m_Rireki[0].Bd, ref text) != 0) return;

                typHd = m_Rireki[0];
                // GokeiKin was accumulated from the body rows as they were read, not recomputed
                // from the grid.
                SetNumericLabelText(lblGokeiKin, typHd.GokeiKin);
                typHd = default(typHd);
                SubChangeMode(MyMode.QuickDsp);
                control = btnF12;
                flag = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Any failure, including an exception, leaves the form in InitErr mode rather than
                // a half-filled QuickDsp.
                if (!flag)
                    SubChangeMode(MyMode.InitErr);

                Enabled = true;
                // Show is called even on failure, so the form becomes visible to display the error
                // state and message.
                Show();
                try
                {
                    if (control != null && control.Enabled)
                        control.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                }
                catch (Exception ex3)
                {
                    ProjectData.SetProjectError(ex3);
                    Exception ex4 = ex3;
                    ProjectData.ClearProjectError();
                }
                if (text != "")
                    MessageBox.Show(text, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Returns from browsing to key entry; only RirekiDsp is handled, and in any other mode
        /// nothing happens.
        /// </summary>
        private void SubModeInit()
        {
            string text = "";
            try
            {
                switch (m_Mode)
                {
                    case MyMode.RirekiDsp:
                        SubChangeMode(MyMode.KeyInp);

                        txtDenNo.Focus();

                        // When m_bAutoDenpyoBox is set, the F4 handler is invoked directly with a
                        // synthetic key event, as if the user had pressed F4 in the slip number
                        // box.
                        if (m_bAutoDenpyoBox)
                            txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                        break;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (text != "")
                {
                    MessageBox.Show(text, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Empties the grid, the version list, the position and the per-entry maintenance labels,
        /// so a new load starts from nothing.
        /// </summary>
        private void HensuuClear_On_DataInput()
        {
            string text = "";
            try
            {
                spd1_Main.RowCount = 0;
                m_Rireki.Clear();
                m_nRirekiPos = 0;

                lblRirekiPos.Text = "";
                lblRirekiCnt.Text = "";
                lblInpManRm.Text = "";
                lblMntYmd.Text = "";
                lblLogFl.Text = "";
                lblMntPgId.Text = "";
                lblMntPcNm.Text = "";
                lblDenpyoSyu.Text = "";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (text != "")
                {
                    MessageBox.Show(text, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Builds m_Rireki for the browsing path and loads the customer; returns 0 on success or
        /// -255 with a message and a focus target.
        /// </summary>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            int num = -255;
            try
            {
                PO_FocusCtl = null;
                PO_ErrMsg = "";

                // An empty slip number stops here, before any database read.
                if (Operators.CompareString(txtDenNo.Text, "", false) == 0)
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    return num;
                }

                // Log rows are read first, oldest first, and appended; a result of 15 is not
                // negative, so an empty read still continues.
                int num2 = Read_DR71_NYUKN_HD_LOG(m_nDataNo, ref PO_ErrMsg);
                if (num2 < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return num;
                }

                // The live header is appended after the log rows, so when present it is always the
                // last entry, with LOG_FL 0 set by its query.
                num2 = Read_D71_NYUKN_HD(m_nDataNo, ref PO_ErrMsg);
                if (num2 < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return num;
                }

                // An empty list here means neither the log nor the live table returned a row for
                // this data number.
                if (m_Rireki.Count == 0)
                {
                    PO_FocusCtl = txtDenNo;

                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    return num;
                }
                // This runs only when the last entry is the live header (LOG_FL 0) and there is at
                // least one log row before it to compare with.
                if (m_Rireki.Count > 1 && m_Rireki[checked(m_Rireki.Count - 1)].LOG_FL == 0)
                {
                    List<typHd> RirekiList;
                    int index;
                    typHd typHd = (RirekiList = m_Rireki)[index = checked(m_Rireki.Count - 1)];
                    List<typHd> RirekiList2;
                    int index2;
                    typHd typHd2 = (RirekiList2 = m_Rireki)[index2 = checked(m_Rireki.Count - 2)];

                    int num3 = CompareDataList(ref typHd, ref typHd2, ref PO_ErrMsg);

                    // The two entries were passed to CompareDataList as ref locals, so whatever it
                    // changed is stored back into the list.
                    RirekiList2[index2] = typHd2;
                    RirekiList[index] = typHd;

                    // Result 50 keeps both entries, 0 drops the live header from the end, and any
                    // other result fails with the message from CompareDataList. For example, 3 log
                    // rows plus the live header gives 4 entries; a result of 0 leaves 3 and the
                    // position becomes 2.
                    switch (num3)
                    {
                        case 50:
                            break;
                        case 0:
                            m_Rireki.RemoveAt(checked(m_Rireki.Count - 1));
                            break;
                        default:
                            PO_FocusCtl = txtDenNo;
                            return num;
                    }
                }

                // Browsing starts on the newest remaining entry.
                m_nRirekiPos = checked(m_Rireki.Count - 1);

                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                // The customer is looked up with the All usage filter, using the code on the
                // selected entry.
                num2 = m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, ref findSiyoKbn);
                if (num2 == 0)
                {
                    m_Toksk = m_clsToksk.myData;
                }
                else
                {
                    // Result 15 is not treated as an error: m_Toksk is re-initialized and the
                    // display shows the missing-master text instead.
                    if (num2 != 15)
                    {
                        PO_FocusCtl = txtDenNo;
                        return num;
                    }
                    m_Toksk.Initialize(false);
                }

                num = 0;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return num;
        }

        /// <summary>
        /// Same contract as ErrCheck_1 but without a focus target: loads the live header for
        /// m_nDataNo, falling back to deleted log rows, then loads the customer.
        /// </summary>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            int num = -255;

            try
            {
                PO_ErrMsg = "";

                var result = Read_D71_NYUKN_HD(m_nDataNo, ref PO_ErrMsg);

                // Only result 15 from the live read triggers the fallback; any other nonzero
                // result fails with the reader's message.
                if (result != 0)
                {
                    if (result != 15) return num;

                    // The fallback passes PI_DelOnly, so only log rows with LOG_FL 4 are read.
                    result = Read_DR71_NYUKN_HD_LOG(m_nDataNo, ref PO_ErrMsg, true);

                    if (result != 0)
                    {
                        if (result == 15)
                        {
                            // When the fallback also returns 15, the generic text is replaced by
                            // one that includes the data number.
                            PO_ErrMsg = string.Concat("指定された入金伝票は存在しません。\r\n（入金データヘッダ　データNo[", Conversions.ToString(m_nDataNo), "]）");
                        }
                        return num;
                    }
                }

                // The quick view always uses the first entry, whichever read produced it.
                m_nRirekiPos = 0;
                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                result = m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, ref findSiyoKbn);

                if (result == 0)
                {
                    m_Toksk = m_clsToksk.myData;
                }
                else
                {
                    if (result != 15)
                    {
                        return num;
                    }
                    m_Toksk.Initialize(false);
                }

                num = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return num;
        }

        /// <summary>
        /// Doubles each single quote for embedding in a quoted SQL literal, and turns null into an
        /// empty string.
        /// </summary>
        private static string EscapeSqlText(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        /// <summary>
        /// Reads every log header row for one data number, joins in display names, loads each row's
        /// body lines and appends each row to m_Rireki. It returns 0, 15 when the query reports
        /// Inv, or -255 with a message.
        /// </summary>
        private int Read_DR71_NYUKN_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            int num = -255;
            Com01Def.Com01Err com01Err;
            StringBuilder stringBuilder = new StringBuilder();
            DataSet dataSet = null;
            typHd typHd = default(typHd);
            try
            {
                PO_ErrMsg = "";

                // The company code is escaped once and reused in every join and filter below.
                string kaiCd = EscapeSqlText(FK01.gstrKaiCd);

                stringBuilder.Length = 0;
                stringBuilder.AppendLine("SELECT ");
                stringBuilder.AppendLine(" NHL.*, ");
                stringBuilder.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                stringBuilder.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                stringBuilder.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");

                stringBuilder.AppendLine("FROM ");
                stringBuilder.AppendLine(" DR71_NYUKN_HD_LOG AS NHL ");
                // LEFT JOINs with ISNULL keep a log row even when the staff or office master row
                // is missing, giving '' for the name.
                stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                stringBuilder.AppendLine("   TN.TAN_CD = NHL.TAN_CD AND ");
                stringBuilder.AppendLine("   TN.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                stringBuilder.AppendLine("   JG.JIGYOU_CD = NHL.JIGYOU_CD AND ");
                stringBuilder.AppendLine("   JG.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                stringBuilder.AppendLine("   TN2.TAN_CD = NHL.INPMAN AND ");
                stringBuilder.AppendLine("   TN2.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine("WHERE ");
                stringBuilder.AppendLine(" NHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
                // The optional filter is inserted before the company condition, so the trailing
                // AND always has a following term.
                if (PI_DelOnly)
                {
                    stringBuilder.AppendLine(" NHL.LOG_FL = " + Conversions.ToString(4) + " AND ");
                }
                stringBuilder.AppendLine(" NHL.KAISYA_CD = '" + kaiCd + "' ");

                // Ordering by MNT_YMD puts the oldest version first, which the position logic in
                // ErrCheck_1 relies on.
                stringBuilder.AppendLine("ORDER BY ");
                stringBuilder.AppendLine(" NHL.MNT_YMD ");

                dataSet = new DataSet();
                com01Err = FK01.gcnnMain.ExecuteAdapter(stringBuilder.ToString(), ref dataSet);

                // Result 15 is returned without a message; other errors set a fixed message and
                // return -255.
                if (com01Err != 0)
                {
                    if (com01Err == Com01Def.Com01Err.Inv)
                    {
                        num = 15;
                        return num;
                    }
                    PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。";
                    return num;
                }
                // With zero rows the upper bound is -1, the loop is skipped and the method returns
                // 0 with nothing appended.
                int num2 = checked(dataSet.Tables[0].Rows.Count - 1);
                for (int i = 0; i <= num2; i = checked(i + 1))
                {
                    DataRow dataRow = dataSet.Tables[0].Rows[i];
                    SetToStructHd(ref dataRow, ref typHd);

                    // A body read failure aborts the whole load, but entries appended in earlier
                    // iterations stay in m_Rireki.
                    if (Read_DR72_NYUKN_BD_LOG(ref typHd, ref PO_ErrMsg) < 0) return num;

                    m_Rireki.Add(typHd);
                }
                num = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (dataSet != null)
                    {
                        dataSet.Dispose();
                        dataSet = null;
                    }
                }
                catch (Exception ex3)
                {
                    ProjectData.SetProjectError(ex3);
                    Exception ex4 = ex3;
                    ProjectData.ClearProjectError();
                }
            }
            return num;
        }

        /// <summary>
        /// Loads the body lines belonging to one log header into P_OneHd.Bd in LINE_NO order,
        /// adding each line's KIN to P_OneHd.GokeiKin. Results are 0, 15 for Inv, or -255.
        /// </summary>
        private int Read_DR72_NYUKN_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int num = -255;
            Com01Def.Com01Err com01Err;
            StringBuilder stringBuilder = new StringBuilder();
            DataSet dataSet = null;

            typBd typBd = default(typBd);
            try
            {
                PO_ErrMsg = "";

                string kaiCd = EscapeSqlText(FK01.gstrKaiCd);

                stringBuilder.Length = 0;
                stringBuilder.AppendLine("SELECT ");
                stringBuilder.AppendLine(" NBL.*, ");
                stringBuilder.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                stringBuilder.AppendLine(" ISNULL(ZK.KAZEI_RM, '') AS KAZEI_RM, ");
                stringBuilder.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ");
                stringBuilder.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ");
                stringBuilder.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ");

                stringBuilder.AppendLine("FROM ");
                stringBuilder.AppendLine(" DR72_NYUKN_BD_LOG AS NBL ");

                stringBuilder.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                stringBuilder.AppendLine("   DK.DENKU_CD = NBL.DENKU_CD AND ");
                stringBuilder.AppendLine("   DK.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZK ON ");
                stringBuilder.AppendLine("  (NBL.KAZEI_CD = ZK.KAZEI) ");

                stringBuilder.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ");
                stringBuilder.AppendLine("   KZ.KOZA_CD = NBL.KOZA_CD AND ");
                stringBuilder.AppendLine("   KZ.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
                stringBuilder.AppendLine("   SR.SIRSK_CD = NBL.SIRSK_CD AND ");
                stringBuilder.AppendLine("   SR.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine("WHERE ");
                // Matching on DATA_NO, MNT_YMD and KAISYA_CD ties the lines to the one maintenance
                // snapshot of this header, not to every version of the slip.
                stringBuilder.AppendLine(" NBL.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ");
                stringBuilder.AppendLine(" NBL.MNT_YMD = '" + EscapeSqlText(P_OneHd.MNT_YMD) + "' AND ");
                stringBuilder.AppendLine(" NBL.KAISYA_CD = '" + EscapeSqlText(P_OneHd.KAISYA_CD) + "' ");

                stringBuilder.AppendLine("ORDER BY ");
                stringBuilder.AppendLine(" NBL.LINE_NO ");

                dataSet = new DataSet();
                com01Err = FK01.gcnnMain.ExecuteAdapter(stringBuilder.ToString(), ref dataSet);

                if (com01Err != 0)
                {
                    if (com01Err == Com01Def.Com01Err.Inv)
                    {
                        num = 15;
                        return num;
                    }
                    PO_ErrMsg = "入金履歴データボディの読み込みに失敗しました。";
                    return num;
                }
                // Zero rows give an upper bound of -1, so nothing is added and GokeiKin keeps its
                // prior value.
                int num2 = checked(dataSet.Tables[0].Rows.Count - 1);
                for (int i = 0; i <= num2; i = checked(i + 1))
                {
                    DataRow dataRow = dataSet.Tables[0].Rows[i];
                    SetToStructBd(ref dataRow, ref typBd);
                    // The total accumulates onto the header's existing GokeiKin; for lines of 1000
                    // and 2500 it grows by 3500.
                    P_OneHd.GokeiKin = Decimal.Add(P_OneHd.GokeiKin, typBd.KIN);
                    P_OneHd.Bd.Add(typBd);
                }
                num = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (dataSet != null)
                    {
                        dataSet.Dispose();
                        dataSet = null;
                    }
                }
                catch (Exception ex3)
                {
                    ProjectData.SetProjectError(ex3);
                    Exception ex4 = ex3;
                    ProjectData.ClearProjectError();
                }
            }
            return num;
        }

        /// <summary>
        /// Reads the live header for one data number, loads its body lines and appends it to
        /// m_Rireki. Results are 0, 15 for Inv, or -255 with a message.
        /// </summary>
        private int Read_D71_NYUKN_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            int num = -255;
            Com01Def.Com01Err com01Err;
            StringBuilder stringBuilder = new StringBuilder();
            DataSet dataSet = null;
            typHd typHd = default(typHd);
            try
            {
                PO_ErrMsg = "";

                string kaiCd = EscapeSqlText(FK01.gstrKaiCd);

                stringBuilder.Length = 0;
                stringBuilder.AppendLine("SELECT ");
                stringBuilder.AppendLine(" NH.*, ");
                // The constant 0 in LOG_FL marks this entry as the live header, which ErrCheck_1
                // checks to decide whether to compare it with the newest log row.
                stringBuilder.AppendLine(" 0 AS LOG_FL, ");
                stringBuilder.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                stringBuilder.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                stringBuilder.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                stringBuilder.AppendLine("FROM ");
                stringBuilder.AppendLine(" D71_NYUKN_HD AS NH ");
                stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                stringBuilder.AppendLine("   TN.TAN_CD = NH.TAN_CD AND ");
                stringBuilder.AppendLine("   TN.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                stringBuilder.AppendLine("   JG.JIGYOU_CD = NH.JIGYOU_CD AND ");
                stringBuilder.AppendLine("   JG.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                stringBuilder.AppendLine("   TN2.TAN_CD = NH.INPMAN AND ");
                stringBuilder.AppendLine("   TN2.KAISYA_CD = '" + kaiCd + "' ");

                stringBuilder.AppendLine("WHERE ");
                stringBuilder.AppendLine(" NH.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
                stringBuilder.AppendLine(" NH.KAISYA_CD = '" + kaiCd + "' ");

                dataSet = new DataSet();
                com01Err = FK01.gcnnMain.ExecuteAdapter(stringBuilder.ToString(), ref dataSet);

                if (com01Err != 0)
                {
                    if (com01Err == Com01Def.Com01Err.Inv)
                    {
                        num = 15;
                        return num;
                    }
                    PO_ErrMsg = "入金データヘッダの読み込みに失敗しました。";
                    return num;
                }
                // Only the first returned row is used; a data number is read as a single header.
                DataRow dataRow = dataSet.Tables[0].Rows[0];
                SetToStructHd(ref dataRow, ref typHd);
                // Body lines come from Read_D72_NYUKN_BD; a negative result stops before the
                // header is appended.
                if (Read_D72_NYUKN_BD(ref typHd, ref PO_ErrMsg) < 0)
                {
                    return num;
                }
                m_Rireki.Add(typHd);

                num = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (dataSet != null)
                    {
                        dataSet.Dispose();
                        dataSet = null;
                    }
                }
                catch (Exception ex3)
                {
                    ProjectData.SetProjectError(ex3);
                    Exception ex4 = ex3;
                    ProjectData.ClearProjectError();
                }
            }
            return num;
        }
    }
}
