' Builds the SELECT statement that reads sales slips: header rows from D11_URI_HD and, unless only
' headers are asked for, one row per body line joined with master tables, linked order rows and
' per-line aggregate counts. Filters come from the conditions held in m_Joken, and every table is
' restricted to the company code in gstrKaiCd. The WHERE text is built once and then repeated
' verbatim in the outer query and in two aggregate subqueries, so all three cover the same
' headers. ToSqlInList turns a comma-separated code list from the conditions into quoted literals
' for an IN clause.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Text

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' 検索ＳＱＬ作成（主キー指定）
    ''' </summary>
    ''' <param name="PI_GetHdOnly">
    ''' False(初期値):ボディとヘッドを取得。 True:ヘッドのみ取得
    ''' </param>
    ''' <returns>SQL文字列</returns>
    ''' <remarks>売上伝票取得用</remarks>
    Private Function MakeSqlRead(
        Optional ByVal PI_GetHdOnly As Boolean = False
        ) As String

        ' One builder is used twice: first to collect the WHERE predicates, then cleared and
        ' refilled with the full statement, so the WHERE text must be captured before the clear.
        Dim strSQL As New StringBuilder()
        strSQL.Length = 0

        ' WHERE句を作る --------------------------
        Dim wkWhere As String
        ' Every condition is optional; an unset value (0, "" or, for ImportFl, -1) adds nothing,
        ' and each predicate that is added ends in " AND " so the company predicate appended last
        ' closes the chain without a dangling AND.
        With m_Joken
            ' データNo区分
            If .DataNo_Fr <> 0 Then
                ' Zero is the "no bound" value for both ends, so a range bound of exactly 0 is
                ' never emitted.
                strSQL.AppendLine(" UH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                strSQL.AppendLine(" UH.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            ' 伝票No
            If .DenNo_Fr <> "" Then
                ' A numeric slip number is emitted unquoted after CInt, e.g. "00123" becomes 123
                ' and is compared as a number; a numeric string outside the Integer range makes
                ' CInt throw. Non-numeric input is quoted with single quotes doubled, e.g. O'K
                ' becomes 'O''K'.
                If IsNumeric(.DenNo_Fr) Then
                    strSQL.AppendLine(" UH.DEN_NO >= " & CStr(CInt(.DenNo_Fr)) & " AND ")
                Else
                    strSQL.AppendLine(" UH.DEN_NO >= '" & .DenNo_Fr.Replace("'", "''") & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    strSQL.AppendLine(" UH.DEN_NO <= " & CStr(CInt(.DenNo_To)) & " AND ")
                Else
                    strSQL.AppendLine(" UH.DEN_NO <= '" & .DenNo_To.Replace("'", "''") & "' AND ")
                End If
            End If

            ' 限定伝票区分
            If .GenkakeFl <> 0 Then
                ' Zero means "not filtered", so only non-zero flag values can be selected here.
                strSQL.AppendLine(" UH.GENKAKE_FL = " & .GenkakeFl & " AND ")
            End If

            ' 受注データNo区分
            If .JDataNo_Fr <> 0 Then
                strSQL.AppendLine(" UH.JDATA_NO >= " & CStr(.JDataNo_Fr) & " AND ")
            End If
            If .JDataNo_To <> 0 Then
                ' With an upper bound, headers whose JDATA_NO is 0 would otherwise always pass (0
                ' <= To), so rows without a linked order number are excluded explicitly.
                strSQL.AppendLine(" UH.JDATA_NO <> 0 AND ")
                strSQL.AppendLine(" UH.JDATA_NO <= " & CStr(.JDataNo_To) & " AND ")
            End If
            ' 受注番号(Fr-To)
            If .JyuNo_Fr <> "" Then
                ' The bound is trimmed and right-aligned to width 9 before the string comparison,
                ' so shorter numbers sort first, e.g. "99" becomes seven spaces plus 99 and sorts
                ' before six spaces plus 100.
                strSQL.AppendLine(" UH.JYU_NO >= '" & Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .JyuNo_To <> "" Then
                ' A blank JYU_NO would sort below any upper bound, so headers with no order number
                ' are dropped whenever the upper bound is set.
                strSQL.AppendLine(" RTRIM(UH.JYU_NO) <> '' AND ")
                strSQL.AppendLine(" UH.JYU_NO <= '" & Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' 請求先コード
            If .SeqskCd <> "" Then
                ' A comma switches to an IN list built by ToSqlInList; a single code becomes an
                ' equality with its quotes doubled.
                If .SeqskCd.IndexOf(",") >= 0 Then
                    strSQL.AppendLine(" UH.SEQSK_CD IN (" & ToSqlInList(.SeqskCd) & ") AND ")
                Else
                    strSQL.AppendLine(" UH.SEQSK_CD = '" & .SeqskCd.Replace("'", "''") & "' AND ")
                End If
            End If
            ' 得意先コード
            If .TokskCd <> "" Then
                strSQL.AppendLine(" UH.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
            End If

            ' 担当コード
            If .TanCd <> "" Then
                strSQL.AppendLine(" UH.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
            End If

            ' 伝票年月(Fr-To)
            If .DenYmd_Fr <> "" Then
                strSQL.AppendLine(" UH.DEN_YMD >= '" & .DenYmd_Fr.Replace("'", "''") & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                strSQL.AppendLine(" UH.DEN_YMD <= '" & .DenYmd_To.Replace("'", "''") & "' AND ")
            End If

            ' 締年月(Fr-To)
            If .SimeYmd_Fr <> "" Then
                ' Both closing-date bounds pass through Com06_DDto99 before being quoted, unlike
                ' the other date bounds, which only double single quotes.
                strSQL.AppendLine(" UH.SIME_YMD >= '" & Com06_DDto99(.SimeYmd_Fr) & "' AND ")
            End If
            If .SimeYmd_To <> "" Then
                strSQL.AppendLine(" UH.SIME_YMD <= '" & Com06_DDto99(.SimeYmd_To) & "' AND ")
            End If


            ' 伝票取込区分
            If .ImportFl <> -1 Then
                ' Here -1 is the "not filtered" value, so 0 is a valid filter value for this flag,
                ' unlike the zero-means-unset fields above.
                strSQL.AppendLine(" UH.IMPORT_FL = " & .ImportFl & " AND ")
            End If

            ' 登録年月日(Fr-To)
            If .Trk_Ymd_Fr <> "" Then
                strSQL.AppendLine(" UH.TRK_YMD >= '" & .Trk_Ymd_Fr.Replace("'", "''") & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                strSQL.AppendLine(" UH.TRK_YMD <= '" & .Trk_Ymd_To.Replace("'", "''") & "' AND ")
            End If

            ' 入力担当
            If .Inpman <> "" Then
                strSQL.AppendLine(" UH.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
            End If

            ' The company predicate is always present and always last, so the WHERE text is never
            ' empty and never ends in AND.
            strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Captured here because the builder is about to be reused; the text refers to alias
            ' UH, which is why every query that repeats it defines UH.
            wkWhere = strSQL.ToString
        End With
        '--------------------------------------------

        strSQL.Length = 0
        ' Header columns come first and are always selected, in both the full and the header-only
        ' form.
        strSQL.AppendLine("SELECT ")
        ' 売上ヘッドテーブル-----------------------------------
        strSQL.AppendLine(" UH.KAISYA_CD, ")
        strSQL.AppendLine(" UH.DATA_NO, ")
        strSQL.AppendLine(" UH.SETL_YMD, ")
        strSQL.AppendLine(" UH.MON_SIMYMD, ")
        strSQL.AppendLine(" UH.DEN_YMD, ")
        strSQL.AppendLine(" UH.HAIT_YMD, ")
        strSQL.AppendLine(" UH.TIKU_CD, ")
        strSQL.AppendLine(" UH.DEN_NO, ")
        strSQL.AppendLine(" UH.SEQSK_CD, ")
        strSQL.AppendLine(" UH.TOKSK_CD, ")
        strSQL.AppendLine(" UH.TOKSK_NM1, ")
        strSQL.AppendLine(" UH.TOKSK_NM2, ")
        strSQL.AppendLine(" UH.GOTANTOU, ")
        strSQL.AppendLine(" UH.GENKAKE_FL, ")
        strSQL.AppendLine(" UH.TAX_PROC_FL, ")
        strSQL.AppendLine(" UH.JDATA_NO, ")
        strSQL.AppendLine(" UH.JYU_NO, ")
        strSQL.AppendLine(" UH.TOKSK_TNO, ")
        strSQL.AppendLine(" UH.TAN_CD, ")
        strSQL.AppendLine(" UH.BUKA_CD, ")
        strSQL.AppendLine(" UH.JIGYOU_CD, ")
        strSQL.AppendLine(" UH.KENMEI, ")
        strSQL.AppendLine(" UH.NOUNYU_CD, ")
        strSQL.AppendLine(" UH.NOUNYU_NM1, ")
        strSQL.AppendLine(" UH.NOUNYU_NM2, ")
        strSQL.AppendLine(" UH.POST_NO, ")
        strSQL.AppendLine(" UH.ADR1, ")
        strSQL.AppendLine(" UH.ADR2, ")
        strSQL.AppendLine(" UH.ADR3, ")
        strSQL.AppendLine(" UH.ADR4, ")
        strSQL.AppendLine(" UH.TELNO, ")
        strSQL.AppendLine(" UH.FAXNO, ")
        strSQL.AppendLine(" UH.NOUNYU_GOTANTOU, ")
        strSQL.AppendLine(" UH.SIME_YMD, ")
        strSQL.AppendLine(" UH.KEIJO_FL, ")
        strSQL.AppendLine(" UH.TEKI_CD, ")
        strSQL.AppendLine(" UH.TEKI_NM1, ")
        strSQL.AppendLine(" UH.TEKI_NM2, ")
        strSQL.AppendLine(" UH.TUKA_CD, ")
        strSQL.AppendLine(" UH.RATE, ")
        strSQL.AppendLine(" UH.SHIP_VIA, ")
        strSQL.AppendLine(" UH.VESSEL_NAME_TITLE, ")
        strSQL.AppendLine(" UH.VESSEL_NAME, ")
        strSQL.AppendLine(" UH.HAIFU_SUMI_FL, ")
        strSQL.AppendLine(" UH.MEMO, ")
        strSQL.AppendLine(" UH.CHECK_FL, ")
        strSQL.AppendLine(" UH.DEN_FL, ")
        strSQL.AppendLine(" UH.PACKLIST_FL, ")
        strSQL.AppendLine(" UH.INVOICE_FL, ")
        strSQL.AppendLine(" UH.TENSO_FL, ")
        strSQL.AppendLine(" UH.SEIQ_FL, ")
        strSQL.AppendLine(" UH.IMPORT_FL, ")
        strSQL.AppendLine(" UH.TRK_YMD, ")
        strSQL.AppendLine(" UH.MNT_YMD, ")
        strSQL.AppendLine(" UH.CHG_YMD, ")
        strSQL.AppendLine(" UH.INPMAN, ")
        ' The last header column keeps its trailing comma because the list always continues with
        ' CNTER_Jyu after the optional body block.
        strSQL.AppendLine(" UH.CNTER, ")

        ' The body columns, the body-level lookups and their joins appear only in the full read;
        ' the header-only form returns one row per header.
        If PI_GetHdOnly = False Then
            ' 売上ヘッド取得用の結合時は、この項目を取得しない
            ' 売上ボディテーブル-----------------------------------
            strSQL.AppendLine(" UB.MEI_SEQ, ")
            strSQL.AppendLine(" UB.LINE_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            ' Body columns whose names clash with header columns get a Bd_ prefix so the result
            ' set has unique names, e.g. UB.TRK_YMD AS Bd_TRK_YMD next to UH.TRK_YMD.
            strSQL.AppendLine(" UB.JDATA_NO AS Bd_JDATA_NO, ")
            strSQL.AppendLine(" UB.JYU_NO AS Bd_JYU_NO, ")
            strSQL.AppendLine(" UB.JMEI_SEQ, ")
            strSQL.AppendLine(" UB.SOUKO_CD, ")
            strSQL.AppendLine(" UB.HIN_CD, ")
            strSQL.AppendLine(" UB.LOT_RENBAN, ")
            strSQL.AppendLine(" UB.LOT_NO, ")
            strSQL.AppendLine(" UB.SELL_BY_YMD, ")
            strSQL.AppendLine(" UB.HIN_NM1, ")
            strSQL.AppendLine(" UB.KIKAKU, ")
            strSQL.AppendLine(" UB.HIN_SYU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UB.G_TANKA_FL, ")
            strSQL.AppendLine(" UB.TANKA_FL, ")
            strSQL.AppendLine(" UB.IRI_SUR, ")
            strSQL.AppendLine(" UB.CASE_SUR, ")
            strSQL.AppendLine(" UB.TANI_JUR, ")
            strSQL.AppendLine(" UB.SUR, ")
            strSQL.AppendLine(" UB.TANI_NM, ")
            strSQL.AppendLine(" UB.JUR, ")
            strSQL.AppendLine(" UB.TANKA, ")
            strSQL.AppendLine(" UB.KIN, ")
            strSQL.AppendLine(" UB.ZEIOFF, ")
            strSQL.AppendLine(" UB.ZEI, ")
            strSQL.AppendLine(" UB.IKKATUZEI, ")
            strSQL.AppendLine(" UB.GENTANKA, ")
            strSQL.AppendLine(" UB.GEN_ZEIOFF, ")
            strSQL.AppendLine(" UB.GEN_ZEIOFF_MOTO, ")
            strSQL.AppendLine(" UB.HAIFU_KIN, ")
            strSQL.AppendLine(" UB.GAI_TANKA, ")
            strSQL.AppendLine(" UB.GAI_KIN, ")
            strSQL.AppendLine(" UB.BIKOU, ")
            strSQL.AppendLine(" UB.BIKOU2, ")
            strSQL.AppendLine(" UB.CHECK_MK, ")
            strSQL.AppendLine(" UB.UGSF_FL, ")
            strSQL.AppendLine(" UB.TRK_YMD AS Bd_TRK_YMD, ")
            strSQL.AppendLine(" UB.MNT_YMD AS Bd_MNT_YMD, ")
            strSQL.AppendLine(" UB.CHG_YMD AS Bd_CHG_YMD, ")
            strSQL.AppendLine(" UB.INPMAN AS Bd_INPMAN, ")
            strSQL.AppendLine(" UB.CNTER AS Bd_CNTER, ")

            ' All lookups are LEFT JOINs, so ISNULL turns a missing master or linked row into ''
            ' or 0 instead of NULL.
            strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" ISNULL(DK.TANKA_UPD_FL, 0) AS TANKA_UPD_FL, ")
            strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" ISNULL(KH.ZEIRIT_KBN, 0) AS ZEIRIT_KBN, ")
            ' A missing linked order header yields -1 rather than 0 for its counter, and the
            ' header-level CNTER_Jyu below follows the same rule.
            strSQL.AppendLine(" ISNULL(JH2.CNTER, -1) AS Bd_CNTER_Jyu, ")
            strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            strSQL.AppendLine(" ISNULL(JB.SUR, 0) AS JyuSur, ")
            strSQL.AppendLine(" ISNULL(JB.JUR, 0) AS JyuJur, ")
            strSQL.AppendLine(" ISNULL(JB.KIN, 0) AS JyuKin, ")
            strSQL.AppendLine(" ISNULL(JB.SYUKKA_FL, 0) AS SYUKKA_FL, ")
            ' Shipment totals per sales line come from the D08_G subquery and read 0 when the line
            ' has no shipment history.
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaCnt, 0) AS SyukkaCnt, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaSur, 0) AS SyukkaSur, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaJur, 0) AS SyukkaJur, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaKin, 0) AS SyukkaKin, ")

            ' Three relay counts come from three grouped subqueries: purchase lines linked to this
            ' sales line, and order-placement and purchase lines linked to the sales line's order
            ' line.
            strSQL.AppendLine(" ISNULL(D32_G_Uri.UriRelaySirMeiCnt, 0) AS UriRelaySirMeiCnt, ")
            strSQL.AppendLine(" ISNULL(D22_G_Jyu.JyuRelayHtuMeiCnt, 0) AS JyuRelayHtuMeiCnt, ")
            strSQL.AppendLine(" ISNULL(D32_G_Jyu.JyuRelaySirMeiCnt, 0) AS JyuRelaySirMeiCnt, ")

            ' （2016.4.22）連携データ出力のためロット入荷日追加
            strSQL.AppendLine(" ISNULL(R33.LOT_IN_YMD, '') AS LOT_IN_YMD, ")

            ' 品物マスタ
            strSQL.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            ' Product master columns carry a Hin_ prefix to keep them apart from the same-named
            ' body and header columns.
            strSQL.AppendLine(" ISNULL(HN.LOT_FL, 0) AS Hin_LOT_FL, ")
            strSQL.AppendLine(" ISNULL(HN.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            strSQL.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            strSQL.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            strSQL.AppendLine(" ISNULL(HN.ZAIKO_TNK_NUKI, 0) AS Hin_ZAIKO_TNK_NUKI, ")
            strSQL.AppendLine(" ISNULL(HN.ZAIKO_JUR_TNK_NUKI, 0) AS Hin_ZAIKO_JUR_TNK_NUKI, ")
            strSQL.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            strSQL.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            strSQL.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            strSQL.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, 0) AS Hin_ZAIKO_YOUHI, ")
            strSQL.AppendLine(" ISNULL(HN.GENKA_HOU, 0) AS Hin_GENKA_HOU, ")
            '----------------------------------------------------------------------------
        End If
        ' Always selected: the counter of the order header linked from the sales header, -1 when
        ' there is none.
        strSQL.AppendLine(" ISNULL(JH.CNTER, -1) AS CNTER_Jyu, ")

        ' 地区マスタ
        strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        ' 得意先マスタ
        strSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        ' Customer settings default to 0 and the customer counter to -1 when the customer code has
        ' no master row.
        strSQL.AppendLine(" ISNULL(TK.KNG_HSU_FL, 0) AS KNG_HSU_FL, ")
        strSQL.AppendLine(" ISNULL(TK.TAX_HSU_FL, 0) AS TAX_HSU_FL, ")
        strSQL.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")
        ' 担当マスタ
        strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        ' 事業所マスタ
        strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' 入力者
        strSQL.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        ' The sales header is the driving table and every join is a LEFT JOIN, so a header is
        ' never dropped for lack of a master, body or linked row.
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS UH ")
        ' JH links through the header's JDATA_NO; JH2 further down links through each body line's
        ' own JDATA_NO.
        strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        strSQL.AppendLine("   JH.JDATA_NO = UH.JDATA_NO AND ")
        strSQL.AppendLine("   JH.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' 【マスタ】-----------------------------------------
        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")         ' 地区マスタ
        ' Each master join also matches KAISYA_CD so codes shared between companies do not cross
        ' over.
        strSQL.AppendLine("   TI.TIKU_CD = UH.TIKU_CD AND ")
        strSQL.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")           ' 得意先マスタ
        strSQL.AppendLine("   TK.TOKSK_CD = UH.TOKSK_CD AND ")
        strSQL.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")       ' 担当者マスタ
        strSQL.AppendLine("   TN.TAN_CD = UH.TAN_CD AND ")
        strSQL.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")       ' 事業所マスタ
        strSQL.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ")
        strSQL.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' M29_TANTO is joined twice under different aliases: TN resolves UH.TAN_CD and M29_INP
        ' resolves UH.INPMAN.
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")      ' 入力者マスタ
        strSQL.AppendLine("   M29_INP.TAN_CD = UH.INPMAN AND ")
        strSQL.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' With bodies joined there is one row per body line, and a header with no body lines still
        ' gives one row whose body columns are NULL.
        If PI_GetHdOnly = False Then
            ' 売上ヘッド取得用の結合時は以下を結合しない
            '------------------------------------------------
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")       ' 売上ボディテーブル
            strSQL.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
            strSQL.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")       ' 伝区マスタ
            strSQL.AppendLine("   DK.DENKU_CD = UB.DENKU_CD AND ")
            strSQL.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")       ' 倉庫マスタ
            strSQL.AppendLine("   SK.SOUKO_CD = UB.SOUKO_CD AND ")
            strSQL.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")     ' 品種マスタ
            strSQL.AppendLine("   HS.HIN_SYU_CD = UB.HIN_SYU_CD AND ")
            strSQL.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This join matches the tax code only, with no company condition, unlike the other
            ' joins.
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")    ' 課税マスタ
            strSQL.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ")

            strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH2 ON ")   ' 受注ヘッドテーブル
            strSQL.AppendLine("   JH2.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   JH2.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Order bodies are matched on both JDATA_NO and JMEI_SEQ, tying each sales line to
            ' exactly its order line.
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")   '　受注ボディテーブル
            strSQL.AppendLine("   JB.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = UB.JMEI_SEQ AND ")
            strSQL.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 【リレーション】-------------------------------------------------------------------
            ' ※SQLServer2008以降からこの書き方ができる
            ' 2010/10/28 個別別名
            strSQL.AppendLine(" LEFT JOIN ")        ' 受注出荷履歴_集計
            ' The grouped subquery totals shipment history per sales line and repeats wkWhere, so
            ' it only aggregates the headers the outer query selects; it defines UH and UB itself
            ' because the WHERE text refers to UH.
            strSQL.AppendLine("  (")

            ' A "--" in the generated text starts an SQL line comment, so each such label must sit
            ' on its own line; AppendLine supplies the line end that closes it.
            strSQL.AppendLine()
            strSQL.AppendLine("--- 受注出荷履歴_集計 ")
            strSQL.AppendLine("SELECT ")


            strSQL.AppendLine(" UB.DATA_NO, UB.MEI_SEQ, ")
            ' COUNT ignores NULL, so a line with no shipment rows counts 0 while its SUMs are NULL
            ' and become 0 through ISNULL in the outer column list.
            strSQL.AppendLine(" COUNT(D08.SYUKKA_NO) AS SyukkaCnt, ")
            strSQL.AppendLine(" SUM(D08.URI_SUR) AS SyukkaSur, ")
            strSQL.AppendLine(" SUM(D08.URI_JUR) AS SyukkaJur, ")
            strSQL.AppendLine(" SUM(D08.URI_KIN) AS SyukkaKin ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
            strSQL.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D08_JYU_SYUKKA AS D08 ON ")
            strSQL.AppendLine("   D08.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   D08.JMEI_SEQ = UB.JMEI_SEQ AND ")
            strSQL.AppendLine("   D08.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(wkWhere)
            strSQL.AppendLine("GROUP BY ")
            ' Grouping on DATA_NO and MEI_SEQ gives one row per sales line, so joining it back
            ' cannot multiply the outer rows.
            strSQL.AppendLine(" UB.DATA_NO, UB.MEI_SEQ ")
            strSQL.AppendLine()
            ' ※SQLServer2008以降からこの書き方ができる
            strSQL.AppendLine("  ) AS D08_G ON ")  ' 受注出荷履歴_集計
            ' Joined back on the same key pair the subquery groups by.
            strSQL.AppendLine("   D08_G.DATA_NO = UB.DATA_NO AND ")
            strSQL.AppendLine("   D08_G.MEI_SEQ = UB.MEI_SEQ  ")

            ' *****  売上リレー ****

            ' 売上リレー 仕入明細件数
            ' ※SQLServer2008以降からこの書き方ができる
            strSQL.AppendLine(" LEFT JOIN ")        ' 仕入ボディ_集計(売上リレー仕入明細件数)
            ' Counts purchase body rows that point at each sales line through UDATA_NO and
            ' UMEI_SEQ; the same wkWhere limits it to the selected headers.
            strSQL.AppendLine("  (")

            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入ボディ_集計(売上リレー仕入明細件数) ")
            strSQL.AppendLine("SELECT ")

            strSQL.AppendLine(" UB.DATA_NO, UB.MEI_SEQ, ")
            ' COUNT of SB.MEI_SEQ yields 0 for sales lines with no linked purchase line, because
            ' the left join leaves it NULL.
            strSQL.AppendLine(" COUNT(SB.MEI_SEQ) AS UriRelaySirMeiCnt ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
            strSQL.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("   SB.UDATA_NO = UB.DATA_NO AND ")
            strSQL.AppendLine("   SB.UMEI_SEQ = UB.MEI_SEQ AND ")
            strSQL.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(wkWhere)
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UB.DATA_NO, UB.MEI_SEQ ")
            strSQL.AppendLine()

            ' Joined on the sales line key, like D08_G.
            strSQL.AppendLine("  ) AS D32_G_Uri ON ")  ' 仕入ボディ_集計(売上リレー仕入明細件数)
            strSQL.AppendLine("   D32_G_Uri.DATA_NO = UB.DATA_NO AND ")
            strSQL.AppendLine("   D32_G_Uri.MEI_SEQ = UB.MEI_SEQ ")

            strSQL.AppendLine(" LEFT JOIN ")        ' 発注ヘッドボディ集計
            ' Counts order-placement body rows per order line; this subquery is filtered by
            ' company only, not by wkWhere, so it groups every order line of the company.
            strSQL.AppendLine("  (")

            strSQL.AppendLine()
            strSQL.AppendLine("--- 発注ボディ_集計(受注リレー発注明細件数) ")
            strSQL.AppendLine("SELECT ")

            ' Grouped by the order line key JDATA_NO and JMEI_SEQ, which the outer join matches
            ' against the sales line's UB.JDATA_NO and UB.JMEI_SEQ.
            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSQL.AppendLine(" COUNT(HB.HMEI_SEQ) AS JyuRelayHtuMeiCnt ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D07_JYU_BD AS JB ")
            strSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            strSQL.AppendLine("   HB.JDATA_NO = JB.JDATA_NO AND ")
            strSQL.AppendLine("   HB.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSQL.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D22_G_Jyu ON ")  ' 発注ヘッドボディ集計
            strSQL.AppendLine("   D22_G_Jyu.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   D22_G_Jyu.JMEI_SEQ = UB.JMEI_SEQ  ")

            strSQL.AppendLine(" LEFT JOIN ")        ' 仕入ヘッドボディ集計
            ' Counts purchase body rows per order line through JDATA_NO and JMEI_SEQ, again over
            ' all order lines of the company.
            strSQL.AppendLine("  (")

            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入ボディ_集計(受注リレー仕入明細件数) ")
            strSQL.AppendLine("SELECT ")

            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSQL.AppendLine(" COUNT(SB.MEI_SEQ) AS JyuRelaySirMeiCnt ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D07_JYU_BD AS JB ")
            strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("   SB.JDATA_NO = JB.JDATA_NO AND ")
            strSQL.AppendLine("   SB.JMEI_SEQ = JB.JMEI_SEQ AND ")
            strSQL.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.JDATA_NO, JB.JMEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D32_G_Jyu ON ")  ' 仕入ヘッドボディ集計
            ' Matched on the sales line's order line, so sales lines without an order link get 0
            ' through ISNULL.
            strSQL.AppendLine("   D32_G_Jyu.JDATA_NO = UB.JDATA_NO AND ")
            strSQL.AppendLine("   D32_G_Jyu.JMEI_SEQ = UB.JMEI_SEQ  ")

            ' （2016.4.22）連携データ出力のためロット入荷日追加
            strSQL.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")        ' ロットデータ
            ' The line has no space after AND, but AppendLine ends it with a newline, which
            ' separates it from the next token.
            strSQL.AppendLine(" R33.LOT_RENBAN = UB.LOT_RENBAN AND")
            strSQL.AppendLine(" R33.KAISYA_CD = '" & gstrKaiCd & "'")

            ' 品物マスタ
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            ' Product master joined by product code to supply the Hin_ columns.
            strSQL.AppendLine("   HN.HIN_CD = UB.HIN_CD AND ")
            strSQL.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            '-------------------------------------------------------------------------------------
        End If

        ' WHERE
        strSQL.AppendLine("WHERE ")
        ' The outer query applies the same WHERE text that the two grouped subqueries used.
        strSQL.AppendLine(wkWhere)

        ' ***** ORDER BY句 設定 *****
        strSQL.AppendLine("ORDER BY ")
        With m_Joken
            ' With no sort set, rows come in header order and, in the full read, line order within
            ' each header; LINE_NO is left out in header-only mode because UB is not joined there.
            If .OrderBy = "" Then
                strSQL.AppendLine(" UH.DATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    strSQL.AppendLine(" , UB.LINE_NO ASC ")
                End If
            Else
                ' A custom sort is inserted verbatim, so it must name aliases that exist in the
                ' chosen form; UB and the lookups exist only in the full read.
                strSQL.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        ' The function result is the complete statement; no parameters are used, since all values
        ' are already in the text.
        MakeSqlRead = strSQL.ToString

    End Function

    ''' <summary>
    ''' カンマ区切りのコード一覧をIN句用のリテラル一覧に変換
    ''' </summary>
    Private Shared Function ToSqlInList(ByVal PI_List As String) As String
        ' Splits on every comma, even inside quotes, so "'A,B'" becomes the two items "'A" and
        ' "B'".
        Dim wkItems As New List(Of String)
        For Each wkRaw As String In PI_List.Split(","c)
            Dim wkItem As String = wkRaw.Trim()
            ' An item already wrapped in single quotes is unwrapped and its doubled quotes
            ' collapsed, then re-escaped below, so 'A''B' comes out unchanged as 'A''B'.
            If wkItem.Length >= 2 AndAlso wkItem.StartsWith("'") AndAlso wkItem.EndsWith("'") Then
                wkItem = wkItem.Substring(1, wkItem.Length - 2).Replace("''", "'")
            ElseIf wkItem.Length > 0 AndAlso wkItem.Trim("0123456789".ToCharArray()).Length = 0 Then
                wkItems.Add("'" & wkItem & "'")
                Continue For
            End If
            ' Any other item, including an empty one from "A,,B", is quoted with its quotes
            ' doubled, e.g. C'D becomes 'C''D' and the empty item becomes ''.
            wkItems.Add("'" & wkItem.Replace("'", "''") & "'")
        Next
        ' Items keep their input order and are joined with ", ", e.g. "001, C'D" gives '001',
        ' 'C''D'.
        Return String.Join(", ", wkItems.ToArray())
    End Function

End Class
