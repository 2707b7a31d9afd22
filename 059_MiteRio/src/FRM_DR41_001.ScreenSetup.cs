/*
 * Builds and adjusts the screen of a reference form whose body is a FarPoint spread set to
 * read-only. SetSpdInfo fills m_SpdInfo with each field's column (Retu), header row (Dan), cell
 * style and new-row value, and derives the column counts. SpdInitialize sizes spd1_Main from those
 * counts and hides any column that no displayed field covers. DispSetting_By_DenpyoKinou writes
 * header text and can clear display flags. A code string (PI_HdDenkuCd or DENKU_CD) drives
 * GetSyoriKbnNm, ChangeSoukoVisible and the date and warehouse labels in SubChangeMode, and
 * ShrinkHeaderPanel then hides header panels with no visible child and resizes grpHd; the
 * int-returning methods give 0 on success and -255 with PO_ErrMsg filled otherwise.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;

namespace MiteRio
{
    public partial class FRM_DR41_001 : FRM_COM01_001
    {

        /// <summary>
        /// Fills m_SpdInfo.Fld with one entry per fldId value and derives ColCnt_Dsp and ColCnt_All
        /// from the entries' positions. Indices 0 through 20 are laid out by hand in the switch.
        /// Indices from fldId.SPDIDX through 21 are placed automatically after the last displayed
        /// column and marked as not displayed. Returns 0 when every index finds its case, and -255
        /// with PO_ErrMsg filled when an index has no case or an exception is raised.
        /// </summary>
        private int SetSpdInfo(ref string PO_ErrMsg)
        {
            // -255 stays the result unless the whole layout is built, so every early return below
            // hands it back unchanged.
            int functionReturnValue = -255;

            try
            {
                // Cleared first so that a caller checking the message sees text only when this
                // call set it.
                PO_ErrMsg = "";

                // -------------------------------------------------------------------
                // スプレッド項目情報の定義
                // -------------------------------------------------------------------
                // スプレッドの項目数
                m_SpdInfo.DanSuu = 2;    // 段数
                m_SpdInfo.ColCnt_Dsp = 0;    // (初期値 0 を入れておいて、下でフィールド情報を登録しながら最大値で上書き。)
                m_SpdInfo.ColCnt_All = 0;    // (初期値 0 を入れておいて、下でフィールド情報を登録しながら最大値で上書き。)
                // FldCnt_All is one more than the highest index the loops below touch (21), which
                // is what lets the array below hold index 21.
                m_SpdInfo.FldCnt_Dsp = 21;    // 表示列数
                m_SpdInfo.FldCnt_All = 22;    // 全列数

                // 全フィールド数確定により、スプレッドのメンバー変数を確定
                m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[checked(m_SpdInfo.FldCnt_All - 1) + 1];

                // スプレッドのセルスタイル名
                m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;

                // スプレッドの置換え対象文字列
                m_SpdInfo.BlankCellValue = "";

                // スプレッド項目情報の登録
                int i = 0;
                // The do-while runs i from 0 through 20 inclusive, 21 passes in all, and each pass
                // must land on one of the 21 named cases in the switch.
                do
                {
                    // Initialize resets the entry before any property is set. Properties a case
                    // does not assign keep whatever Initialize gives them, and that includes
                    // ColSpan for every case except lblLotNo_Title.
                    m_SpdInfo.Fld[i].Initialize();
                    // Nm is the enum member's name; Enum.ToString returns the number as text for a
                    // value with no named member.
                    m_SpdInfo.Fld[i].Nm = ((fldId)i).ToString();
                    m_SpdInfo.Fld[i].IsDisp = true;
                    m_SpdInfo.Fld[i].IsSkip = true;
                    m_SpdInfo.Fld[i].CanEditAsNewRow = false;

                    // Each case sets Retu, used elsewhere as the sheet column index, and Dan, used
                    // as the header row (0 or 1, since DanSuu is 2); both are addressed together
                    // as Cells[Dan, Retu]. Two fields may share a Retu when their Dan differs,
                    // e.g. lblOrderNo_Title and lblOrderNo both sit in column 4.
                    switch (i)
                    {
                        case (int)fldId.high_col:
                            m_SpdInfo.Fld[i].Retu = 0;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.low_col:
                            m_SpdInfo.Fld[i].Retu = 1;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblLotNo_Title:
                            // ロット情報
                            m_SpdInfo.Fld[i].Retu = 1;
                            m_SpdInfo.Fld[i].Dan = 1;
                            // The only field that spans two columns: it covers columns 1 and 2 on
                            // row 1, below low_col (column 1, row 0) and lblCarCd_Title (column 2,
                            // row 0).
                            m_SpdInfo.Fld[i].ColSpan = 2;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblCarCd_Title:
                            m_SpdInfo.Fld[i].Retu = 2;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblCarNm:
                            m_SpdInfo.Fld[i].Retu = 3;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblKikakuRm:
                            m_SpdInfo.Fld[i].Retu = 3;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblOrderNo_Title:
                            m_SpdInfo.Fld[i].Retu = 4;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblOrderNo:
                            m_SpdInfo.Fld[i].Retu = 4;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO;
                            // ValueAsNewRow differs in type per field (empty string, int 0,
                            // decimal 0 or false), in line with each field's cell style; int 0 and
                            // decimal 0 box as different types.
                            m_SpdInfo.Fld[i].ValueAsNewRow = 0;
                            break;

                        case (int)fldId.lblRiYmd_Title:
                            m_SpdInfo.Fld[i].Retu = 5;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_YMD;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblDenKu_Title:
                            m_SpdInfo.Fld[i].Retu = 6;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT_MID;
                            m_SpdInfo.Fld[i].ValueAsNewRow = 0;
                            break;

                        case (int)fldId.lblGenkaKin_Title:
                            m_SpdInfo.Fld[i].Retu = 7;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_KIN;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblGenkaKin:
                            m_SpdInfo.Fld[i].Retu = 7;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_KIN;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblJuryo_Title:
                            m_SpdInfo.Fld[i].Retu = 8;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_JUR;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblPcs_Title:
                            m_SpdInfo.Fld[i].Retu = 9;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblSurPcs_Title:
                            // Sits in column 8, row 1, under lblJuryo_Title, while the lblPcs pair
                            // uses column 9, so the Retu values do not follow fldId order.
                            m_SpdInfo.Fld[i].Retu = 8;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_SUR;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblPcs:
                            m_SpdInfo.Fld[i].Retu = 9;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblTanka:
                            m_SpdInfo.Fld[i].Retu = 10;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TANKA;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblKin:
                            m_SpdInfo.Fld[i].Retu = 11;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_KIN;
                            m_SpdInfo.Fld[i].ValueAsNewRow = (decimal)0;
                            break;

                        case (int)fldId.lblBikou1_Title:
                            m_SpdInfo.Fld[i].Retu = 12;
                            m_SpdInfo.Fld[i].Dan = 0;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblBikou1:
                            m_SpdInfo.Fld[i].Retu = 12;
                            m_SpdInfo.Fld[i].Dan = 1;
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[i].ValueAsNewRow = "";
                            break;

                        case (int)fldId.lblKakuteiCd:
                            m_SpdInfo.Fld[i].Retu = 13;
                            m_SpdInfo.Fld[i].Dan = 0;
                            // lblKakuteiCd is the only field with the check style and false as its
                            // new-row value, and at Retu 13 it is the rightmost hand-placed field.
                            m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_CHK;
                            m_SpdInfo.Fld[i].ValueAsNewRow = false;
                            break;

                        // Reached only when an index between 0 and 20 matches no case, i.e. when
                        // fldId's members for those values no longer line up with this switch. The
                        // method then returns -255 at once, and later entries stay uninitialized.
                        default:
                            PO_ErrMsg =
                                "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + "\r\n" +
                                "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            ;
                            return functionReturnValue;
                    }

                    // Keeps ColCnt_Dsp as the largest Retu + ColSpan seen, one past the last
                    // column any hand-placed field uses; if lblKakuteiCd has a ColSpan of 1, Retu
                    // 13 makes it 14. ColCnt_All is kept equal here and grows further only in the
                    // next loop, and checked arithmetic turns an overflow into an exception caught
                    // below.
                    if (checked(m_SpdInfo.Fld[i].Retu + m_SpdInfo.Fld[i].ColSpan) > m_SpdInfo.ColCnt_Dsp)
                    {
                        m_SpdInfo.ColCnt_Dsp = checked(m_SpdInfo.Fld[i].Retu + m_SpdInfo.Fld[i].ColSpan);
                        m_SpdInfo.ColCnt_All = checked(m_SpdInfo.Fld[i].Retu + m_SpdInfo.Fld[i].ColSpan);
                    }

                    i = checked(i + 1);
                }
                while (i <= 20);

                // Hidden fields start in the first column after the displayed ones and fill its
                // rows top to bottom before moving right. dspDan starts at -1 so that the first
                // increment puts the first hidden field on row 0.
                int dspRetu = m_SpdInfo.ColCnt_Dsp;
                int dspDan = -1;
                for (i = (int)fldId.SPDIDX; i <= 21; i = checked(i + 1))
                {
                    dspDan = checked(dspDan + 1);

                    // Wraps after row DanSuu - 1: with DanSuu at 2, a third hidden field would
                    // move to row 0 of the next column.
                    if (dspDan > m_SpdInfo.DanSuu - 1)
                    {
                        dspDan = 0;
                        dspRetu = checked(dspRetu + 1);
                    }

                    m_SpdInfo.Fld[i].Initialize();
                    m_SpdInfo.Fld[i].Nm = ((fldId)i).ToString();
                    m_SpdInfo.Fld[i].Retu = dspRetu;
                    m_SpdInfo.Fld[i].Dan = dspDan;
                    // IsDisp false keeps these entries from marking any column as shown in
                    // SpdInitialize.
                    m_SpdInfo.Fld[i].IsDisp = false;
                    m_SpdInfo.Fld[i].IsSkip = true;
                    m_SpdInfo.Fld[i].CanEditAsNewRow = false;

                    // Only SPDIDX has a setup here. Any other index in this range means fldId and
                    // this loop disagree, and the method fails with -255.
                    if (i == (int)fldId.SPDIDX)
                    {   // スプレッド・インデックス
                        m_SpdInfo.Fld[i].CellStyleNm = C_STYLENAME_INTEGER;
                        m_SpdInfo.Fld[i].ValueAsNewRow = 0;
                    }
                    else
                    {
                        // 上記で全ての項目を用意出来ていないとここに来る
                        PO_ErrMsg =
                            "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + "\r\n" +
                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                        ;
                        return functionReturnValue;
                    }

                    // Widens ColCnt_All to cover the hidden field's column. If ColCnt_Dsp is 14,
                    // SPDIDX goes to column 14, row 0, and ColCnt_All becomes 15, so SpdInitialize
                    // creates that column and then hides column 14 as an index column.
                    if (checked(m_SpdInfo.Fld[i].Retu + 1) > m_SpdInfo.ColCnt_All)
                    {
                        // スプレッド項目が余って横に空白欄が出来るのを防ぐ
                        m_SpdInfo.ColCnt_All = checked(m_SpdInfo.Fld[i].Retu + 1);
                    }
                }

                // Set only after both loops finish without a mismatch.
                functionReturnValue = 0;
            }
        catch (Exception ex)
            {
                // The VB runtime error state is set and then cleared around building the message,
                // and the result stays -255.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                // GetFrame(0) of a new StackTrace is this method's own frame, so the message ends
                // with this class's name and this method's name.
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        /// <summary>
        /// フォーム共通ショートカット（全て）登録関数
        /// </summary>
        /// <param name="PO_ErrMsg">(O) エラーメッセージ</param>
        /// <returns>
        /// C_OK  : 正常終了
        /// C_ERR : 異常終了（エラーメッセージあり）
        /// </returns>
        /// <remarks></remarks>
        private int SetShortcutsAll(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            // Nothing is ever added to this list, so SetShortcuts always receives an empty name
            // array together with false.
            List<string> ShortcutsNm = new List<string>();

            try
            {
                PO_ErrMsg = "";

                ShortcutsNm.Clear();
                {
                    // The form and GcShortcut1 are passed through locals (SetShortcuts takes them by
                    // value).
                    Form withBlock = this;
                    var withBlock1 = GcShortcut1;
                    CtlDef.SetShortcuts(withBlock, withBlock1, ShortcutsNm.ToArray(), false);
                    GcShortcut1 = withBlock1;
                }
                // Reached only when SetShortcuts returns without throwing.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Same error capture as in SetSpdInfo: the message plus this class and method
                // name, with the result left at -255.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        /// <summary>
        /// 入力伝区に応じて各コントロールを表示／非表示に設定
        /// </summary>
        /// <param name="PO_ErrMsg">(O) エラーメッセージ</param>
        /// <returns>C_OK/C_ERR</returns>
        /// <remarks></remarks>
        private int DispSetting_By_DenpyoKinou(ref string PO_ErrMsg)
        {
            // Expects m_SpdInfo.Fld to be filled by SetSpdInfo first, because it indexes entries
            // by fldId and reads their Dan and Retu.
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                // 規格タイトルの設定
                {
                    // A ref local writes straight into the array element, so changes made through
                    // withBlock stay in m_SpdInfo.Fld.
                    ref var withBlock = ref m_SpdInfo.Fld[(int)fldId.lblCarCd_Title];
                    // Puts the FK01.gstrKIKAKU_TITLE text into the column-header cell at this
                    // field's position, row 0, column 2.
                    spd1_Main.ColumnHeader.Cells[withBlock.Dan, withBlock.Retu].Value = FK01.gstrKIKAKU_TITLE;
                }

                // 数量作成機能がＯＦＦの場合
                if (FK01.gunyUSE_IRISU_CASE != (int)FKDef.genmKyokaKbn.Ari)
                {
                    // 数量を無効　非表示
                    {
                        // Any value other than Ari takes this branch. The header cells of both
                        // lblGenkaKin fields (column 7, rows 0 and 1) are blanked and IsYuko is
                        // cleared as well. Clearing IsDisp on both leaves column 7 with no
                        // displayed field, so SpdInitialize's column pass hides column 7 when it
                        // runs after this.
                        ref var withBlock = ref m_SpdInfo.Fld[(int)fldId.lblGenkaKin_Title];
                        withBlock.IsYuko = false;
                        withBlock.IsDisp = false;
                        spd1_Main.ColumnHeader.Cells[withBlock.Dan, withBlock.Retu].Value = "";
                    }
                    {
                        ref var withBlock = ref m_SpdInfo.Fld[(int)fldId.lblGenkaKin];
                        withBlock.IsYuko = false;
                        withBlock.IsDisp = false;
                        spd1_Main.ColumnHeader.Cells[withBlock.Dan, withBlock.Retu].Value = "";
                    }
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Same error capture as in SetSpdInfo, with the result left at -255.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        /// <summary>
        /// ヘッダーパネルの縮小（スキップ）設定
        /// </summary>
        /// <param name="PO_ErrMsg">(O) エラーメッセージ</param>
        /// <returns>
        /// C_OK  : 正常終了
        /// C_ERR : 異常終了（エラーメッセージあり）
        /// </returns>
        /// <remarks></remarks>
        private int ShrinkHeaderPanel(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            Control ctl = new Control();
            Control subCtl = new Control();
            // flg records whether the panel being checked has at least one child whose Visible
            // reads true.
            bool flg = false;
            // Starts at 0, so it stays 0 when pnlHd has no Panel children.
            int nCalBottom = 0;

            try
            {
                PO_ErrMsg = "";

                // pnlHd上の各分類パネルで保持するコントロールのVisibleプロパティがすべてFalseの場合は、パネルをスキップする
                foreach (Control currentCtl in pnlHd.Controls)
                {
                    ctl = currentCtl;
                    // Matches the runtime type name exactly and case-sensitively, so only controls
                    // whose class is named Panel count; a class derived from Panel with another
                    // name is passed over.
                    if (Operators.CompareString(ctl.GetType().Name, "Panel", false) == 0)
                    {
                        flg = false;
                        foreach (Control currentSubCtl in ctl.Controls)
                        {
                            subCtl = currentSubCtl;
                            // Stops at the first child whose Visible reads true. A panel with no
                            // children keeps flg false and is hidden.
                            if (subCtl.Visible == true)
                            {
                                flg = true;
                                break;
                            }
                        }
                        if (flg == false)
                        {
                            ctl.Visible = false;
                        }
                        else
                        {
                            // Panels are shown again when a child is visible, so running this
                            // after ChangeSoukoVisible or SubChangeMode can turn panels back on as
                            // well as off.
                            ctl.Visible = true;
                        }
                    }
                }

                // pnlHdの下開始位置を取得する
                foreach (Control currentCtl1 in pnlHd.Controls)
                {
                    // Tracks the largest bottom edge (Top + Height) among the Panel children,
                    // without consulting the Visible flags set above. grpHd's height then becomes
                    // that bottom plus 37: a lowest bottom at 120 gives 157, and no Panel children
                    // gives 37.
                    ctl = currentCtl1;
                    if (Operators.CompareString(ctl.GetType().Name, "Panel", false) == 0)
                    {
                        if (checked(ctl.Top + ctl.Height) > nCalBottom)
                        {
                            nCalBottom = checked(ctl.Top + ctl.Height);
                        }
                    }
                }

                // GroupBoxの高さ調節
                grpHd.Height = checked(nCalBottom + 37);
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Same error capture as in SetSpdInfo, with the result left at -255.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }

        /// <summary>
        /// スプレッドの初期化関数
        /// </summary>
        /// <param name="PO_ErrMsg">(O) エラーメッセージ</param>
        /// <returns>
        /// C_OK  : 正常終了
        /// C_ERR : 異常終了（エラーメッセージあり）
        /// </returns>
        /// <remarks></remarks>
        private int SpdInitialize(ref string PO_ErrMsg)
        {
            // Reads ColCnt_All, ColCnt_Dsp and Fld as SetSpdInfo left them, and IsDisp as
            // DispSetting_By_DenpyoKinou may have changed it, so it has to follow SetSpdInfo. An
            // exception at any step returns -255 with the settings made up to that point still
            // applied.
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                // -------------------------------------------------------------------
                // スプレッド：スプレッドの列／行のヘッダー部分を非表示に設定
                // -------------------------------------------------------------------
                spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never;    // タブを非表示にセット。

                // -------------------------------------------------------------------
                // スプレッド：スプレッド表示位置・大きさ設定
                // -------------------------------------------------------------------
                spd1.Dock = DockStyle.Fill;

                // -------------------------------------------------------------------
                // スプレッド：スプレッド・フォーカスインデクケーター設定
                // -------------------------------------------------------------------
                {
                    var withBlock = spd1;
                    // The control is passed through a local (the helper takes it by value).
                    SpdComm.SetFocusIndicator(withBlock);
                    spd1 = withBlock;
                }

                // -------------------------------------------------------------------
                // スプレッド：スプレッド・入力マップ・モードのセット
                // -------------------------------------------------------------------
                {
                    var withBlock = spd1;
                    SpdComm.ChangeInputmap(withBlock);
                    spd1 = withBlock;
                }

                // -------------------------------------------------------------------
                // スプレッド：スプレッド・選択不許可の設定
                //  1.選択不許可をセット
                // -------------------------------------------------------------------
                // 1
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;

                // -------------------------------------------------------------------
                // スプレッド：スプレッドシート（スプレッドから見てサブ）の各種設定
                // -------------------------------------------------------------------
                {
                    var withBlock = spd1_Main;

                    // ---------------------------------------------------------------
                    // スプレッド：スプレッドシートオブジェクトの設定
                    // ---------------------------------------------------------------
                    // 行列指定方法の設定(0,0スタイル)
                    withBlock.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;

                    // 選択ぽりしーの設定
                    withBlock.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;

                    // 選択景色の設定
                    withBlock.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell;

                    // スプレッドの動作モードを読み取り専用に設定
                    withBlock.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly;

                    // 行ヘッダー：幅調整可否設定
                    withBlock.RowHeader.Columns[-1].Resizable = false;

                    // 行／列の設定
                    withBlock.Rows.Default.Height = (float)20;
                    // Body rows and column-header rows are both locked against resizing, in
                    // addition to the row-header column above.
                    withBlock.Rows[-1].Resizable = false;
                    withBlock.ColumnHeader.Rows[-1].Resizable = false;

                    // スプレッドの列数を設定
                    withBlock.ColumnCount = m_SpdInfo.ColCnt_All;

                    // インデックス用の余分な列を非表示に
                    // Cell().Visible でも指定できるが、実際は反映されなかった。
                    withBlock.Columns[m_SpdInfo.ColCnt_Dsp, checked(m_SpdInfo.ColCnt_All - 1)].Visible = false;
                }

                // One flag per displayed column, indices 0 to ColCnt_Dsp - 1. The index columns
                // past ColCnt_Dsp were already hidden above, so they need no flag.
                bool[] retuDsp = new bool[checked(m_SpdInfo.ColCnt_Dsp - 1) + 1];
                int i;

                {
                    // Every flag starts false, and a column turns true only when a displayed field
                    // covers it.
                    int m_forEndCtr_i_ = checked(retuDsp.Length - 1);
                    for (i = 0; i <= m_forEndCtr_i_; i = checked(i + 1))
                    {
                        retuDsp[i] = false;
                    }
                }

                // Only fields before SPDIDX are checked, i.e. the hand-placed layout fields.
                // SetSpdInfo made ColCnt_Dsp at least every such Retu + ColSpan, which keeps Retu
                // + j inside retuDsp.
                for (int fn = 0, loopTo = checked((int)fldId.SPDIDX - 1); fn <= loopTo; fn = checked(fn + 1))
                {
                    if (m_SpdInfo.Fld[fn].IsDisp == true)
                    {
                        {
                            int m_forEndCtr_j_ = checked(m_SpdInfo.Fld[fn].ColSpan - 1);
                            for (int j = 0, loopTo1 = m_forEndCtr_j_; j <= loopTo1; j = checked(j + 1))
                            {
                                // A field that spans several columns marks each one:
                                // lblLotNo_Title at Retu 1 with ColSpan 2 marks columns 1 and 2. A
                                // column shared by two fields stays shown if either of them is
                                // displayed.
                                retuDsp[checked(m_SpdInfo.Fld[fn].Retu + j)] = true;
                            }
                        }
                    }
                }

                {
                    int m_forEndCtr_i_ = checked(retuDsp.Length - 1);
                    for (i = 0; i <= m_forEndCtr_i_; i = checked(i + 1))
                    {
                        // This pass only hides columns. A column marked true is not touched, so it
                        // keeps whatever Visible it already had.
                        if (retuDsp[i] == false)
                        {
                            spd1_Main.Columns[i].Visible = false;
                        }
                    }
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // Same error capture as in SetSpdInfo, with the result left at -255.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                StackFrame st = new StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return functionReturnValue;
        }
        /// <summary>
        /// [PI_HdDenkuCd]に応じて「処理区分名」を返却
        /// </summary>
        /// <param name="PI_HdDenkuCd">(I) 伝区コード</param>
        /// <returns>処理区分名</returns>
        private string GetSyoriKbnNm(string PI_HdDenkuCd)
        {
            // A null code is treated as empty and, like any unlisted code, returns (不明).
            // ChangeSoukoVisible and SubChangeMode branch on codes from this same set.
            switch (PI_HdDenkuCd ?? "")
            {
                case "711":
                    {
                        return "入庫処理";
                    }

                case "712":
                    {
                        return "出庫処理";
                    }

                case "710":
                    {
                        return "倉庫間移動";
                    }

                case "714":
                    {
                        return "在庫振替";
                    }

                case "713":
                    {
                        return "棚卸処理";
                    }

                default:
                    {
                        return "(不明)";
                    }
            }
        }

        /// <summary>
        /// 伝区コードに応じて「入庫先倉庫」、「出庫元倉庫」の表示／非表示を設定
        /// </summary>
        /// <param name="PI_HdDenkuCd">(I)伝区コード</param>
        /// <remarks></remarks>
        private void ChangeSoukoVisible(string PI_HdDenkuCd)
        {
            // 分類のpanelのVisible切替（すべてVisibleがFalseだったら、panelごとスキップへ）
            switch (PI_HdDenkuCd ?? "")
            {
                // Each case sets all six labels explicitly, so the result never depends on the
                // previous code: 711 shows only the Nyu group, 712 and 713 show only the Syu
                // group, and 710 shows both. ShrinkHeaderPanel, when run afterwards, hides a
                // header panel whose labels all end up hidden.
                case "711":
                    {
                        // 入庫先倉庫Visible
                        lblNyuSouko_Title.Visible = true;
                        lblNyuSoukoCd.Visible = true;
                        lblNyuSoukoRm.Visible = true;

                        // 出庫元倉庫Visible
                        lblSyuSouko_Title.Visible = false;
                        lblSyuSoukoCd.Visible = false;
                        lblSyuSoukoRm.Visible = false;

                        break;
                    } // 入庫

                case "712":
                    {
                        // 入庫先倉庫Visible
                        lblNyuSouko_Title.Visible = false;
                        lblNyuSoukoCd.Visible = false;
                        lblNyuSoukoRm.Visible = false;

                        // 出庫元倉庫Visible
                        lblSyuSouko_Title.Visible = true;
                        lblSyuSoukoCd.Visible = true;
                        lblSyuSoukoRm.Visible = true;

                        break;
                    } // 出庫

                case "710":
                    {
                        // 入庫先倉庫Visible
                        lblNyuSouko_Title.Visible = true;
                        lblNyuSoukoCd.Visible = true;
                        lblNyuSoukoRm.Visible = true;

                        // 出庫元倉庫Visible
                        lblSyuSouko_Title.Visible = true;
                        lblSyuSoukoCd.Visible = true;
                        lblSyuSoukoRm.Visible = true;

                        break;
                    } // 移動

                case "713":
                    {
                        // 入庫先倉庫Visible
                        lblNyuSouko_Title.Visible = false;
                        lblNyuSoukoCd.Visible = false;
                        lblNyuSoukoRm.Visible = false;

                        // 出庫元倉庫Visible
                        lblSyuSouko_Title.Visible = true;
                        lblSyuSoukoCd.Visible = true;
                        lblSyuSoukoRm.Visible = true;

                        break;
                    } // 棚卸

                // Null, empty and every other code hide both groups, and that includes 714, even
                // though GetSyoriKbnNm gives it a name.
                default:
                    {
                        // 入庫先倉庫Visible
                        lblNyuSouko_Title.Visible = false;
                        lblNyuSoukoCd.Visible = false;
                        lblNyuSoukoRm.Visible = false;

                        // 出庫元倉庫Visible
                        lblSyuSouko_Title.Visible = false;
                        lblSyuSoukoCd.Visible = false;
                        lblSyuSoukoRm.Visible = false;

                        break;
                    } // 不明
            }
        }


        /// <summary>
        /// [PI_Mode]に応じたコントロール制御全般
        /// </summary>
        /// <param name="PI_Mode">(I) 画面モード</param>
        /// <remarks></remarks>
        private void SubChangeMode(MyMode PI_Mode)
        {
            // Holds the only error text. The finally block shows it once, whether it came from an
            // unknown mode or from an exception.
            string strErrMsg = "";

            try
            {
                switch (PI_Mode)
                {
                    // Initial-error state: all three groups and the history panel are disabled and
                    // hidden, and F6 is set out of use.
                    case MyMode.InitErr:
                        {
                            grpKey.Enabled = false;
                            grpKey.Visible = false;
                            grpHd.Enabled = false;
                            grpHd.Visible = false;
                            grpBd.Enabled = false;
                            grpBd.Visible = false;
                            pnlRireki.Enabled = false;
                            pnlRireki.Visible = false;

                            lblMntPgId.Visible = false;
                            lblMntPcNm.Visible = false;

                            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse);
                            break;
                        }

                    // Key entry: only the key group is shown, and its input controls are enabled
                    // through SetChildCtrlEnabled.
                    case MyMode.KeyInp:
                        {
                            grpKey.Enabled = true;
                            grpKey.Visible = true;
                            Control argPI_Container = pnlKey;
                            SetChildCtrlEnabled(ref argPI_Container, true);  // 排他キー入力部の制御

                            grpHd.Enabled = false;
                            grpHd.Visible = false;
                            grpBd.Enabled = false;
                            grpBd.Visible = false;
                            pnlRireki.Enabled = false;
                            pnlRireki.Visible = false;

                            lblMntPgId.Visible = false;
                            lblMntPcNm.Visible = false;

                            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse);
                            break;
                        }

                    // History display: the key inputs are locked. The date and warehouse labels
                    // follow the DENKU_CD of m_Rireki[m_nRirekiPos], which must be a valid index;
                    // otherwise the exception is reported and m_Mode keeps its old value.
                    case MyMode.RirekiDsp:
                        {
                            grpKey.Enabled = true;
                            grpKey.Visible = true;
                            Control argPI_Container1 = pnlKey;
                            SetChildCtrlEnabled(ref argPI_Container1, false);  // 排他キー入力部の制御

                            grpHd.Enabled = true;
                            grpHd.Visible = true;

                            // 入出庫日Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "711", false) == 0)
                            {  // 入庫処理のとき
                                lblOutYmd_Title.Visible = false;
                                lblOutYmd.Visible = false;
                            }
                            else
                            {
                                lblOutYmd_Title.Visible = true;
                                lblOutYmd.Visible = true;
                            }

                            // 入庫日Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "711", false) == 0 || Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "710", false) == 0)
                            {  // 入庫処理、倉庫間移動のとき
                                lblInYmd_Title.Visible = true;
                                lblInYmd.Visible = true;
                            }
                            else
                            {
                                lblInYmd_Title.Visible = false;
                                lblInYmd.Visible = false;
                            }

                            // 移動先倉庫Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "710", false) == 0)
                            {  // 倉庫間移動のとき
                                lblIdoSouko_Title.Visible = true;
                                lblIdoSoukoCd.Visible = true;
                                lblIdoSoukoRm.Visible = true;
                            }
                            else
                            {
                                lblIdoSouko_Title.Visible = false;
                                lblIdoSoukoCd.Visible = false;
                                lblIdoSoukoRm.Visible = false;
                            }

                            grpBd.Enabled = true;
                            grpBd.Visible = true;

                            pnlRireki.Enabled = true;
                            pnlRireki.Visible = true;

                            lblMntPgId.Visible = true;
                            lblMntPcNm.Visible = true;

                            // F6 is made usable only in this mode.
                            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse);
                            break;
                        }

                    // Same header and label logic as history display, with the same need for a
                    // valid m_nRirekiPos, but the history panel is hidden and F6 is out of use.
                    case MyMode.QuickDsp:
                        {
                            grpKey.Enabled = true;
                            grpKey.Visible = true;
                            Control argPI_Container2 = pnlKey;
                            SetChildCtrlEnabled(ref argPI_Container2, false);  // 排他キー入力部の制御

                            grpHd.Enabled = true;
                            grpHd.Visible = true;

                            // 入出庫日Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "711", false) == 0)
                            {  // 入庫処理のとき
                                lblOutYmd_Title.Visible = false;
                                lblOutYmd.Visible = false;
                            }
                            else
                            {
                                lblOutYmd_Title.Visible = true;
                                lblOutYmd.Visible = true;
                            }

                            // 入庫日Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "711", false) == 0 || Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "710", false) == 0)
                            {  // 入庫処理、倉庫間移動のとき
                                lblInYmd_Title.Visible = true;
                                lblInYmd.Visible = true;
                            }
                            else
                            {
                                lblInYmd_Title.Visible = false;
                                lblInYmd.Visible = false;
                            }

                            // 移動先倉庫Visible
                            if (Operators.CompareString(m_Rireki[m_nRirekiPos].DENKU_CD, "710", false) == 0)
                            {  // 倉庫間移動のとき
                                lblIdoSouko_Title.Visible = true;
                                lblIdoSoukoCd.Visible = true;
                                lblIdoSoukoRm.Visible = true;
                            }
                            else
                            {
                                lblIdoSouko_Title.Visible = false;
                                lblIdoSoukoCd.Visible = false;
                                lblIdoSoukoRm.Visible = false;
                            }

                            grpBd.Enabled = true;
                            grpBd.Visible = true;

                            pnlRireki.Enabled = false;
                            pnlRireki.Visible = false;

                            lblMntPgId.Visible = true;
                            lblMntPcNm.Visible = true;

                            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse);
                            break;
                        }

                    default:
                        {
                            strErrMsg = "入力パラメータが不正です。" + "\r\n" + "PI_Mode = " + Conversions.ToString((int)PI_Mode) + "  SubChangeModeプロシージャ";
                            break;
                        }
                }
                // Recorded after the switch, so it is skipped when a case throws.
                m_Mode = PI_Mode;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                StackFrame st = new StackTrace().GetFrame(0);
                strErrMsg = e.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Any non-empty text, whether from the default case or from the catch, shows a
                // single exclamation box titled 入出庫参照.
                if (Operators.CompareString(strErrMsg, "", false) != 0)
                {
                    MessageBox.Show(strErrMsg, "入出庫参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }


        /// <summary>
        /// コントロールの制御（コンテナ中の全コントロールを対象）
        /// </summary>
        /// <param name="PI_Container">(I) コンテナ</param>
        /// <param name="PI_ChildEnabled">(I) true:有効／false:無効</param>
        /// <remarks></remarks>
        private void SetChildCtrlEnabled(ref Control PI_Container, bool PI_ChildEnabled)
        {
            // Walks only the direct children of this container and recurses into Panel and
            // GroupBox children; the container's own Enabled is left alone.
            foreach (Control ctl in PI_Container.Controls)
            {
                // 操作するコントロールによって処理を振り分け
                switch (Versioned.TypeName(ctl))
                {
                    case "Ctl_GcColorText":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_GcColorNum":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_GcColorDate":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_GcColorCombo":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_GcCdBox":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_ColorCheck":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Ctl_ColorRadio":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Button":
                        {
                            ctl.Enabled = PI_ChildEnabled;
                            break;
                        }

                    case "Panel":
                    case "GroupBox":
                        {
                            if (ctl.HasChildren == true)
                            {
                                // Copied into a local because the parameter is ref, and a foreach
                                // iteration variable cannot be passed by ref.
                                Control subContainer = ctl;
                                SetChildCtrlEnabled(ref subContainer, PI_ChildEnabled);    // 再帰呼び出し
                            }
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// 各テキストボックスのドロップダウンボタンにドラッグドロップ機能を付与する処理
        /// </summary>
        /// <param name="PI_Container">対象となるテキストボックスをふくむコンテナ（各PanelやGroupBoxが対象となる）</param>
        /// <remarks></remarks>
        private void InitChildCtrlAllowDrop(params Control[] PI_Container)
        {
            int i;

            // Each container in the params array is processed in turn, and a call with no
            // arguments does nothing.
            for (i = 0; i <= checked(PI_Container.Length - 1); i = checked(i + 1))
            {
                foreach (Control ctl in PI_Container[i].Controls)
                {
                    // Uses is-checks, so subclasses of Ctl_GcColorText, Panel and GroupBox match
                    // as well, unlike the name match in SetChildCtrlEnabled.
                    if (ctl is Ctl_GcColorText)
                    {
                        // Only the first side button decides. A text box with no side buttons, or
                        // with a NotShown first button, is left as it is, and AllowDrop is only
                        // ever set to true here, never cleared.
                        if (((Ctl_GcColorText)ctl).SideButtons.Count > 0)
                        {
                            // ドロップダウンボタンがあったら
                            if (((Ctl_GcColorText)ctl).SideButtons[0].Visible != ButtonVisibility.NotShown)
                            {
                                // ドロップダウンボタンが非表示でなければ
                                ((Ctl_GcColorText)ctl).DropDown.AllowDrop = true;
                            }
                        }
                    }
                    else if (ctl is Panel || ctl is GroupBox)
                    {
                        if (ctl.HasChildren == true)
                        {
                            // Passes the child alone as a one-element params array, so nested
                            // containers are handled to any depth.
                            InitChildCtrlAllowDrop(ctl);  // 再帰呼び出し
                        }
                    }
                }
            }
        }

    }
}
