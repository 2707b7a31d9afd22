/*
 * Loads one stock in/out record (a header row plus its detail rows) from the database into
 * in-memory structures, compares two such records field by field, and formats a numeric label.
 * Read_D41_NYUSYU_HD queries the header with name lookups and fills a typHd through SetToStructHd.
 * It then calls Read_D42_NYUSYU_BD, which fills each detail row through SetToStructBd, appends it
 * to the header's Bd list and adds its SUR to GokeiSur; the finished header is then added to
 * m_Rireki. CompareDataList works on two typHd values built this way and matches detail lines by
 * list position. The read methods return 0 on success, -255 on failure with text in PO_ErrMsg, and
 * 15 when the query call reports Com01Err.Inv.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;
using GrapeCity.Win.Editors;
using GrapeCity.Win.Editors.Fields;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{

    public partial class FRM_DR41_001 : FRM_COM01_001
    {
        /// <summary>
        /// 入出庫データヘッダを読み込む
        /// </summary>
        /// <param name="PI_DataNo">データNo</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns></returns>
        private int Read_D41_NYUSYU_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            // -255 is the failure result and is replaced only by 15 below or by 0 after a complete
            // read, so every other early return and every caught exception reports -255.
            int functionReturnValue = -255;

            Com01Def.Com01Err Ret = default;
            StringBuilder SQL = new StringBuilder();
            DataSet ds = null;
            typHd OneDat = default;

            try
            {
                PO_ErrMsg = "";

                // Single quotes in the session company code are doubled so the value stays one SQL
                // string literal when concatenated below; a null code becomes an empty literal.
                string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");

                SQL.Length = 0;
                SQL.AppendLine("SELECT ");
                SQL.AppendLine(" NSH.*, ");
                SQL.AppendLine(" 0 AS LOG_FL, ");
                SQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                SQL.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ");
                SQL.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ");
                SQL.AppendLine(" ISNULL(SK3.SOUKO_RM, '') AS IDOSOUKO_RM, ");
                SQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                SQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                SQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                SQL.AppendLine("FROM ");
                SQL.AppendLine(" D41_NYUSYU_HD AS NSH ");
                // Every name lookup is a LEFT JOIN on the session company, so a header whose code
                // has no master row is still returned, and ISNULL above turns the missing name
                // into an empty string.
                SQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                SQL.AppendLine("   DK.DENKU_CD = NSH.DENKU_CD AND ");
                SQL.AppendLine("   DK.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ");
                SQL.AppendLine("   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ");
                SQL.AppendLine("   SK1.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ");
                SQL.AppendLine("   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ");
                SQL.AppendLine("   SK2.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK3 ON ");
                SQL.AppendLine("   SK3.SOUKO_CD = NSH.IDOSOUKO_CD AND ");
                SQL.AppendLine("   SK3.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                SQL.AppendLine("   TN.TAN_CD = NSH.TAN_CD AND ");
                SQL.AppendLine("   TN.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                SQL.AppendLine("   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ");
                SQL.AppendLine("   JG.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                SQL.AppendLine("   TN2.TAN_CD = NSH.INPMAN AND ");
                SQL.AppendLine("   TN2.KAISYA_CD = '" + kaiCd + "' ");
                SQL.AppendLine("WHERE ");
                // DATA_NO is an int, so it is inserted without quotes; together with the company
                // code it selects the header row.
                SQL.AppendLine(" NSH.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
                SQL.AppendLine(" NSH.KAISYA_CD = '" + kaiCd + "' ");
                ds = new DataSet();
                Ret = FK01.gcnnMain.ExecuteAdapter(SQL.ToString(), ref ds, "");
                // A nonzero result from ExecuteAdapter counts as failure: Com01Err.Inv returns 15
                // and leaves PO_ErrMsg empty, and any other code returns -255 with a fixed
                // message.
                if ((int)Ret != 0)
                {
                    if (Ret == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }

                    PO_ErrMsg = "入出庫データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // 入出庫ヘッダ取得
                var dr = ds.Tables[0].Rows[0];
                // Only the first row is used; if no header matched, the Rows[0] access just above
                // throws and the catch reports -255 with the exception text. SetToStructHd also
                // resets GokeiSur and creates Bd, so it must run before the body read adds to
                // them.
                SetToStructHd(ref dr, ref OneDat);

                // 入出庫ボディを読込
                if (Read_D42_NYUSYU_BD(ref OneDat, ref PO_ErrMsg) < 0)
                {
                    // Reached when the body read returned a negative code; that code is not passed
                    // on, the result is -255, and the header is not added to m_Rireki.
                    return functionReturnValue;
                }

                // リストに保持
                m_Rireki.Add(OneDat);
                // The header is kept in m_Rireki with Bd and GokeiSur already filled by the body
                // read. A body result of 15 is not negative, so that case also reaches this point
                // and returns 0.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                var projectError = ex;
                // Frame 0 of a new StackTrace is this method, so the message carries the exception
                // text, then the class and method name on separate lines.
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = projectError.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                // Disposal runs on every exit path, the early returns included; an exception
                // thrown while disposing is swallowed so it cannot replace the result already
                // chosen.
                try
                {
                    if (ds != null)
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    var projectError = ex;
                }
            }

            return functionReturnValue;
        }

        /// <summary>
        /// 入出庫データボディを読み込む
        /// </summary>
        /// <param name="P_OneHd">入出庫データヘッダ構造体</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns></returns>
        private int Read_D42_NYUSYU_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // Same result convention as the header read: -255 by default, 15 on Com01Err.Inv, and
            // 0 only after all rows have been copied.
            int functionReturnValue = -255;

            Com01Def.Com01Err Ret = default;
            StringBuilder SQL = new StringBuilder();
            DataSet ds = null;
            typBd OneDat = default;

            try
            {
                PO_ErrMsg = "";

                string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");
                // The header's own company code filters the body rows, while the SOUKO name join
                // below uses the session company code; both values are quote-doubled.
                string hdKaiCd = (P_OneHd.KAISYA_CD ?? "").Replace("'", "''");

                SQL.Length = 0;
                SQL.AppendLine("SELECT ");
                SQL.AppendLine(" NSB.*, ");
                SQL.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ");
                SQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
                SQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ");
                SQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ");
                SQL.AppendLine("FROM ");
                SQL.AppendLine(" D42_NYUSYU_BD AS NSB ");
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ");
                SQL.AppendLine(" SO.SOUKO_CD = NSB.SOUKO_CD AND  ");
                SQL.AppendLine(" SO.KAISYA_CD = '" + kaiCd + "' ");
                // The DENKU, HIN and HIN_SYU joins match on the body row's own KAISYA_CD rather
                // than the session code; Hin_JUR_TANI_NM comes from the HIN join.
                SQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                SQL.AppendLine("  (NSB.KAISYA_CD = DK.KAISYA_CD AND ");
                SQL.AppendLine("   NSB.DENKU_CD = DK.DENKU_CD) ");
                SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
                SQL.AppendLine("  (NSB.KAISYA_CD = HN.KAISYA_CD AND ");
                SQL.AppendLine("   NSB.HIN_CD = HN.HIN_CD) ");
                SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                SQL.AppendLine("  (NSB.KAISYA_CD = HS.KAISYA_CD AND ");
                SQL.AppendLine("   NSB.HIN_SYU_CD = HS.HIN_SYU_CD) ");
                SQL.AppendLine("WHERE ");
                SQL.AppendLine(" NSB.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ");
                SQL.AppendLine(" NSB.KAISYA_CD = '" + hdKaiCd + "' ");
                // Lines come back in LINE_NO order, and CompareDataList pairs lines by list index,
                // so this order decides which line of one record is checked against which line of
                // another.
                SQL.AppendLine("ORDER BY ");
                SQL.AppendLine(" NSB.LINE_NO ");
                ds = new DataSet();
                Ret = FK01.gcnnMain.ExecuteAdapter(SQL.ToString(), ref ds, "");
                // Same split as the header read: Com01Err.Inv gives 15 with no message, and any
                // other failure gives -255 with a fixed message.
                if ((int)Ret != 0)
                {
                    if (Ret == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }

                    PO_ErrMsg = "入出庫データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }

                // 入出庫ボディ取得
                int loopTo = ds.Tables[0].Rows.Count - 1;
                // Zero rows leave Bd empty and GokeiSur at the 0 set by SetToStructHd, and the
                // method still returns 0.
                for (int i = 0; i <= loopTo; i++)
                {
                    var dr = ds.Tables[0].Rows[i];
                    // Each row is copied into OneDat, then its SUR is added to the header total
                    // and the line is appended to Bd; for SUR values 3, -1 and 5, GokeiSur ends at
                    // 7.
                    SetToStructBd(ref dr, ref OneDat);

                    // リストに明細行を保持
                    P_OneHd.GokeiSur += OneDat.SUR;  // 明細行の数量を合計数量に加算
                    P_OneHd.Bd.Add(OneDat);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                var projectError = ex;
                var objFrame = new StackTrace().GetFrame(0);
                // The message holds the exception text plus this class and method name, and the
                // result stays -255.
                PO_ErrMsg = projectError.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if (ds != null)
                    {
                        ds.Dispose();
                        ds = null;
                    }
                }
                catch (Exception ex)
                {
                    var projectError = ex;
                }
            }

            return functionReturnValue;
        }

        /// <summary>
        /// DataRowの値をHD構造体に設定する
        /// </summary>
        /// <param name="PI_dr">DataRow</param>
        /// <param name="PO_Struct">ヘッダ構造体</param>
        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            // Header text columns are trimmed here, so CompareDataList later sees them without
            // leading or trailing spaces; numeric columns are converted with the VB Conversions
            // helpers.
            PO_Struct.KAISYA_CD = Conversions.ToString(PI_dr["KAISYA_CD"]).Trim();
            PO_Struct.DATA_NO = Conversions.ToInteger(PI_dr["DATA_NO"]);
            PO_Struct.SETL_YMD = Conversions.ToString(PI_dr["SETL_YMD"]).Trim();
            PO_Struct.MON_SIMYMD = Conversions.ToString(PI_dr["MON_SIMYMD"]).Trim();
            PO_Struct.DEN_YMD = Conversions.ToString(PI_dr["DEN_YMD"]).Trim();
            PO_Struct.OUT_YMD = Conversions.ToString(PI_dr["OUT_YMD"]).Trim();
            PO_Struct.IN_YMD = Conversions.ToString(PI_dr["IN_YMD"]).Trim();
            PO_Struct.DEN_NO = Conversions.ToInteger(PI_dr["DEN_NO"]);
            PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();
            PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();
            PO_Struct.NYUSOUKO_CD = Conversions.ToString(PI_dr["NYUSOUKO_CD"]).Trim();
            PO_Struct.NYUSOUKO_RM = Conversions.ToString(PI_dr["NYUSOUKO_RM"]).Trim();
            PO_Struct.SYUSOUKO_CD = Conversions.ToString(PI_dr["SYUSOUKO_CD"]).Trim();
            PO_Struct.SYUSOUKO_RM = Conversions.ToString(PI_dr["SYUSOUKO_RM"]).Trim();
            PO_Struct.IDOSOUKO_CD = Conversions.ToString(PI_dr["IDOSOUKO_CD"]).Trim();
            PO_Struct.IDOSOUKO_RM = Conversions.ToString(PI_dr["IDOSOUKO_RM"]).Trim();
            PO_Struct.TAN_CD = Conversions.ToString(PI_dr["TAN_CD"]).Trim();
            PO_Struct.TAN_RM = Conversions.ToString(PI_dr["TAN_RM"]).Trim();
            PO_Struct.BUKA_CD = Conversions.ToString(PI_dr["BUKA_CD"]).Trim();
            PO_Struct.JIGYOU_CD = Conversions.ToString(PI_dr["JIGYOU_CD"]).Trim();
            PO_Struct.JIGYOU_RM = Conversions.ToString(PI_dr["JIGYOU_RM"]).Trim();
            PO_Struct.TEKI_CD = Conversions.ToString(PI_dr["TEKI_CD"]).Trim();
            PO_Struct.TEKI_NM1 = Conversions.ToString(PI_dr["TEKI_NM1"]).Trim();
            PO_Struct.TEKI_NM2 = Conversions.ToString(PI_dr["TEKI_NM2"]).Trim();
            PO_Struct.DENH_FL = Conversions.ToInteger(PI_dr["DENH_FL"]);
            PO_Struct.LOG_FL = (FKDef.genmLogKbn)Conversions.ToInteger(PI_dr["LOG_FL"]);
            PO_Struct.MNT_PG_ID = Conversions.ToString(PI_dr["MNT_PG_ID"]).Trim();
            PO_Struct.MNT_PC_NM = Conversions.ToString(PI_dr["MNT_PC_NM"]).Trim();
            // MNT_YMD is formatted with the invariant culture, so the separators are always "/"
            // and ":" and the hour runs 00 to 23 (for example 14:05:09), whatever the user's
            // locale.
            PO_Struct.MNT_YMD = Conversions.ToDate(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo);
            PO_Struct.INPMAN = Conversions.ToString(PI_dr["INPMAN"]).Trim();
            PO_Struct.INPMAN_RM = Conversions.ToString(PI_dr["INPMAN_RM"]).Trim();
            PO_Struct.CNTER = Conversions.ToInteger(PI_dr["CNTER"]);
            // Bd is created here and GokeiSur set to zero, so Read_D42_NYUSYU_BD must run after
            // this method to fill them.
            PO_Struct.GokeiSur = 0M;           // 合計数量
            PO_Struct.Bd = new List<typBd>();  // ボディ
            PO_Struct.Bd.Clear();
        }

        /// <summary>
        /// DataRowの値をBD構造体に設定する
        /// </summary>
        /// <param name="PI_dr">DataRow</param>
        /// <param name="PO_Struct">ボディ構造体</param>
        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            // Unlike the header, SOUKO_CD, SOUKO_RM, G_TANKA_FL, HIN_NM1, KIKAKU, BIKOU and BIKOU2
            // are stored untrimmed, so CompareDataList counts a trailing-space difference in them
            // as a change.
            PO_Struct.LINE_NO = Conversions.ToInteger(PI_dr["LINE_NO"]);
            PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();
            PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();
            PO_Struct.HIN_CD = Conversions.ToString(PI_dr["HIN_CD"]).Trim();
            PO_Struct.SOUKO_CD = Conversions.ToString(PI_dr["SOUKO_CD"]);
            PO_Struct.SOUKO_RM = Conversions.ToString(PI_dr["SOUKO_RM"]);
            PO_Struct.LOT_RENBAN = Conversions.ToInteger(PI_dr["LOT_RENBAN"]);
            PO_Struct.LOT_NO = Conversions.ToString(PI_dr["LOT_NO"]).Trim();
            PO_Struct.SELL_BY_YMD = Conversions.ToString(PI_dr["SELL_BY_YMD"]).Trim();
            PO_Struct.G_TANKA_FL = Conversions.ToString(PI_dr["G_TANKA_FL"]);
            PO_Struct.IRI_SUR = Conversions.ToDecimal(PI_dr["IRI_SUR"]);
            PO_Struct.CASE_SUR = Conversions.ToDecimal(PI_dr["CASE_SUR"]);
            PO_Struct.HIN_NM1 = Conversions.ToString(PI_dr["HIN_NM1"]);
            PO_Struct.KIKAKU = Conversions.ToString(PI_dr["KIKAKU"]);
            PO_Struct.JUR = Conversions.ToDecimal(PI_dr["JUR"]);
            PO_Struct.SUR = Conversions.ToDecimal(PI_dr["SUR"]);
            PO_Struct.TANI_NM = Conversions.ToString(PI_dr["TANI_NM"]).Trim();
            PO_Struct.TANKA = Conversions.ToDecimal(PI_dr["TANKA"]);
            PO_Struct.KIN = Conversions.ToDecimal(PI_dr["KIN"]);
            PO_Struct.BIKOU = Conversions.ToString(PI_dr["BIKOU"]);
            PO_Struct.BIKOU2 = Conversions.ToString(PI_dr["BIKOU2"]);
            PO_Struct.CHECK_MK = Conversions.ToInteger(PI_dr["CHECK_MK"]);
            PO_Struct.Hin_JUR_TANI_NM = Conversions.ToString(PI_dr["Hin_JUR_TANI_NM"]).Trim();
        }

        /// <summary>
        /// ２データを比較して違う箇所があるかチェック
        /// </summary>
        /// <param name="PI_OneHd1">変更前</param>
        /// <param name="PI_OneHd2">変更後</param>
        /// <param name="PO_ErrMsg">エラーメッセージ</param>
        /// <returns></returns>
        private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
        {
            // Starts as 50, the "different" result: each check below returns 50 at the first
            // mismatch, 0 is set only after every check passes, and an exception gives -255.
            int functionReturnValue = 50;

            try
            {
                PO_ErrMsg = "";

                // CompareString with false compares text exactly, case included, and treats null
                // like an empty string. Only the header fields checked below take part, and other
                // header fields are ignored here.
                if (Operators.CompareString(PI_OneHd1.DEN_YMD, PI_OneHd2.DEN_YMD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.OUT_YMD, PI_OneHd2.OUT_YMD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.IN_YMD, PI_OneHd2.IN_YMD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.IDOSOUKO_CD, PI_OneHd2.IDOSOUKO_CD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.TAN_CD, PI_OneHd2.TAN_CD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.JIGYOU_CD, PI_OneHd2.JIGYOU_CD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.TEKI_CD, PI_OneHd2.TEKI_CD, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.TEKI_NM1, PI_OneHd2.TEKI_NM1, false) != 0)
                {
                    return functionReturnValue;
                }

                if (Operators.CompareString(PI_OneHd1.TEKI_NM2, PI_OneHd2.TEKI_NM2, false) != 0)
                {
                    return functionReturnValue;
                }

                // GokeiSur is the sum of line SUR values, so a differing total gives 50 before any
                // line is walked; decimal equality ignores scale, so 1.0 equals 1.00.
                if (PI_OneHd1.GokeiSur != PI_OneHd2.GokeiSur)
                {
                    return functionReturnValue;
                }

                // Equal counts guarantee that index i below is valid in both lists.
                if (PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count)
                {
                    return functionReturnValue;
                }

                int loopTo = PI_OneHd1.Bd.Count - 1;
                for (int i = 0; i <= loopTo; i++)
                {
                    // Lines are paired by position, not looked up by LINE_NO: if the same lines
                    // were stored in a different order, this check fails at the first swapped pair
                    // and returns 50.
                    if (PI_OneHd1.Bd[i].LINE_NO != PI_OneHd2.Bd[i].LINE_NO)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].DENKU_CD, PI_OneHd2.Bd[i].DENKU_CD, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HIN_CD, PI_OneHd2.Bd[i].HIN_CD, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HIN_NM1, PI_OneHd2.Bd[i].HIN_NM1, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].KIKAKU, PI_OneHd2.Bd[i].KIKAKU, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].SOUKO_CD, PI_OneHd2.Bd[i].SOUKO_CD, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    // SOUKO_RM is the only joined name field compared per line; DENKU_RM and
                    // Hin_JUR_TANI_NM do not take part.
                    if (Operators.CompareString(PI_OneHd1.Bd[i].SOUKO_RM, PI_OneHd2.Bd[i].SOUKO_RM, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].LOT_RENBAN != PI_OneHd2.Bd[i].LOT_RENBAN)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].LOT_NO, PI_OneHd2.Bd[i].LOT_NO, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].SELL_BY_YMD, PI_OneHd2.Bd[i].SELL_BY_YMD, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].G_TANKA_FL, PI_OneHd2.Bd[i].G_TANKA_FL, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    // The numeric line fields are decimals compared by value, so 2.50 and 2.5
                    // count as equal.
                    if (PI_OneHd1.Bd[i].IRI_SUR != PI_OneHd2.Bd[i].IRI_SUR)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].CASE_SUR != PI_OneHd2.Bd[i].CASE_SUR)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].JUR != PI_OneHd2.Bd[i].JUR)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].SUR != PI_OneHd2.Bd[i].SUR)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].TANI_NM, PI_OneHd2.Bd[i].TANI_NM, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].TANKA != PI_OneHd2.Bd[i].TANKA)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].KIN != PI_OneHd2.Bd[i].KIN)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].BIKOU, PI_OneHd2.Bd[i].BIKOU, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].BIKOU2, PI_OneHd2.Bd[i].BIKOU2, false) != 0)
                    {
                        return functionReturnValue;
                    }

                    if (PI_OneHd1.Bd[i].CHECK_MK != PI_OneHd2.Bd[i].CHECK_MK)
                    {
                        return functionReturnValue;
                    }
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                var projectError = ex;
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = projectError.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
                // The result is set to -255 so a comparison stopped by an exception is never read
                // as equal (0) or as different (50).
                functionReturnValue = -255;
            }

            return functionReturnValue;
        }

        // 合計数値欄にマイナスの時赤文字で表示
        private void SetNumericLabelText(Label PI_Label, object PI_Value)
        {
            // The "is object" test is a null check; a null label is left alone and nothing else
            // runs.
            if (PI_Label is object)
            {
                var label = PI_Label;

                // マイナス値の場合
                if (Information.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)) && Conversions.ToDecimal(PI_Value) < 0M)
                {
                    label.ForeColor = Color.Red;
                }
                else
                {
                    label.ForeColor = Color.Black;
                }

                // Text is cleared first, so a non-numeric value leaves the label blank instead of
                // keeping the previous number.
                label.Text = "";
                // "#,##0" groups thousands with the current culture's separator and rounds away
                // the fraction: -1234.6 shows as -1,235 in red, and 1234567 shows as 1,234,567.
                if (Information.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)))
                {
                    // カンマ編集
                    label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), "#,##0");
                }

                label = null;
            }
        }
    }
}
