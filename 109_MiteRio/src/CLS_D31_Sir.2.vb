' Builds the SQL text that lists D31_SIR_HD header rows for the search conditions held in m_Joken,
' restricted to the company code gstrKaiCd. The WHERE body is assembled first and kept in a string
' so that the same text filters the outer query and each aggregate subquery. With PI_GetHdOnly
' True, only header columns and header-level lookups are returned. Otherwise each header is joined
' to its D32_SIR_BD detail rows, several master tables and four grouped subqueries, giving one row
' per detail line. MakeSqlInList turns a comma-separated code list into the quoted IN list used by
' the SIHSK_CD filter.
Option Explicit On
Option Strict On

Imports System.Text

Partial Public Class CLS_D31_Sir

    'クラス内共通Dim**********************************************************************************
    '検索項目構造体インスタンス

    '***************************************************************
    '機能：List検索用Table名,Where,Order編集
    '
    '   PARm：明細以外のデータだけを取得するするか  true=いぱん
    '***************************************************************
    Private Function MakeSqlRead(Optional PI_GetHdOnly As Boolean = False) As String
        ' Holds the WHERE body without the WHERE keyword, so it can be pasted after each WHERE
        ' that the statement emits.
        Dim strWhere As String
        ' One builder is used twice: first for the condition text, then, after being emptied, for
        ' the whole statement.
        Dim strSql As New StringBuilder()
        strSql.Length = 0

        'Where設定---------------------------------------------------------------------------------
        With m_Joken

            ' For numeric ranges, 0 means no bound. Every condition ends in " AND ". The
            ' company-code condition appended last has no AND, so it closes the chain, and the
            ' WHERE body is valid even when no filter is set.
            If .DataNo_Fr <> 0 Then
                strSql.AppendLine(" SH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                strSql.AppendLine(" SH.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            '伝票№関連
            If .DenNo_Fr <> "" Then
                '先頭0があってもなくても、Sql文検索は可能
                If IsNumeric(.DenNo_Fr) = True Then
                    ' A numeric input is compared as an unquoted number, so "00123" and "123" both
                    ' become 123. Any other input is compared as a quoted string with single
                    ' quotes doubled.
                    strSql.AppendLine(" SH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    strSql.AppendLine(" SH.DEN_NO >= '" & Replace(.DenNo_Fr, "'", "''") & "' AND ")
                End If
            End If
            ' The upper bound follows the same numeric-or-quoted rule as the lower bound.
            If .DenNo_To <> "" Then
                '先頭0があってもなくても、Sql文検索は可能
                If IsNumeric(.DenNo_To) = True Then
                    strSql.AppendLine(" SH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    strSql.AppendLine(" SH.DEN_NO <= '" & Replace(.DenNo_To, "'", "''") & "' AND ")
                End If
            End If

            ' 0 means no filter; any other value is matched exactly as an integer literal.
            If .GenkakeFl <> 0 Then
                strSql.AppendLine(" SH.GENKAKE_FL = " & CInt(.GenkakeFl) & " AND ")
            End If

            '発注№関連
            If .HDataNo_Fr <> 0 Then
                ' Lower bound on the header's HDATA_NO; 0 leaves it open.
                strSql.AppendLine(" SH.HDATA_NO >= " & .HDataNo_Fr & " AND ")
            End If
            If .HDataNo_To <> 0 Then
                ' Without the extra <> 0 test, headers whose HDATA_NO is 0 would satisfy any upper
                ' bound of 1 or more. For example, with To = 500, a header with HDATA_NO = 0
                ' passes "<= 500", and the first test drops it.
                strSql.AppendLine(" SH.HDATA_NO <> 0 AND ")
                strSql.AppendLine(" SH.HDATA_NO <= " & .HDataNo_To & " AND ")
            End If

            If .HtuNo_Fr <> "" Then
                ' HTU_NO is compared as text. The trimmed input is left-padded with spaces to 9
                ' characters, so "123" becomes "      123", and is passed through Com06_ForSql
                ' before quoting.
                strSql.AppendLine(" SH.HTU_NO >= '" & Com06_ForSql(.HtuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .HtuNo_To <> "" Then
                ' A blank HTU_NO sorts below any padded value, so it would pass the <= test; the
                ' RTRIM test removes it.
                strSql.AppendLine(" RTRIM(SH.HTU_NO) <> '' AND ")  '「空白は抽出しない」対応
                strSql.AppendLine(" SH.HTU_NO <= '" & Com06_ForSql(.HtuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            '受注№関連
            If .JDataNo_Fr <> 0 Then
                ' Lower bound on JDATA_NO; 0 leaves it open.
                strSql.AppendLine(" SH.JDATA_NO >= " & .JDataNo_Fr & " AND ")
            End If
            If .JDataNo_To <> 0 Then
                ' The extra test keeps headers with JDATA_NO 0 out of an upper-bounded range, for
                ' the same reason as for HDATA_NO.
                strSql.AppendLine(" SH.JDATA_NO <> 0 AND ")
                strSql.AppendLine(" SH.JDATA_NO <= " & .JDataNo_To & " AND ")
            End If

            If .JyuNo_Fr <> "" Then
                ' JYU_NO bounds are padded to 9 characters and passed through Com06_ForSql, as for
                ' HTU_NO.
                strSql.AppendLine(" SH.JYU_NO >= '" & Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .JyuNo_To <> "" Then
                ' A blank JYU_NO would sort below every padded bound, so the RTRIM test drops
                ' blanks before the <= comparison.
                strSql.AppendLine(" RTRIM(SH.JYU_NO) <> '' AND ")  '「空白は抽出しない」対応
                strSql.AppendLine(" SH.JYU_NO <= '" & Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            If .SihskCd <> "" Then
                ' If the input contains a comma, it becomes an IN list. For example, "A01,A02"
                ' gives IN ('A01','A02'). A single code uses plain equality.
                If .SihskCd.IndexOf(",") >= 0 Then
                    strSql.AppendLine(" SH.SIHSK_CD IN (" & MakeSqlInList(.SihskCd) & ") AND ")
                Else
                    strSql.AppendLine(" SH.SIHSK_CD = '" & Replace(.SihskCd, "'", "''") & "' AND ")
                End If
            End If
            ' Each code filter is an exact match on a quoted value with single quotes doubled; an
            ' empty input adds nothing.
            If .SirskCd <> "" Then
                strSql.AppendLine(" SH.SIRSK_CD = '" & Replace(.SirskCd, "'", "''") & "' AND ")
            End If
            If .TanCd <> "" Then
                strSql.AppendLine(" SH.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")
            End If
            ' Date bounds are compared as text, so they only work as a range when the input uses
            ' the same format as the stored column.
            If .DenYmd_Fr <> "" Then
                strSql.AppendLine(" SH.DEN_YMD >= '" & Replace(.DenYmd_Fr, "'", "''") & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                strSql.AppendLine(" SH.DEN_YMD <= '" & Replace(.DenYmd_To, "'", "''") & "' AND ")
            End If
            If .SimeYmd_Fr <> "" Then
                ' The closing-date bounds are passed through Com06_DDto99 before quoting, unlike
                ' the other date filters.
                strSql.AppendLine(" SH.SIME_YMD >= '" & Replace(Com06_DDto99(.SimeYmd_Fr), "'", "''") & "' AND ")
            End If
            If .SimeYmd_To <> "" Then
                strSql.AppendLine(" SH.SIME_YMD <= '" & Replace(Com06_DDto99(.SimeYmd_To), "'", "''") & "' AND ")
            End If

            ' -1 means no filter. 0 selects rows whose flag is 0, and any other value selects
            ' every nonzero flag, so 1 and 2 both give "<> 0".
            If .SirDenTypeFl <> -1 Then
                If .SirDenTypeFl = 0 Then
                    strSql.AppendLine(" SH.SIR_DEN_TYPE_FL = " & 0 & " AND ")
                Else
                    strSql.AppendLine(" SH.SIR_DEN_TYPE_FL <> " & 0 & " AND ")
                End If
            End If
            ' -1 means no filter; any other value must match IMPORT_FL exactly.
            If .ImportFl <> -1 Then
                strSql.AppendLine(" SH.IMPORT_FL = " & .ImportFl & " AND ")
            End If

            If .Trk_Ymd_Fr <> "" Then
                strSql.AppendLine(" SH.TRK_YMD >= '" & Replace(.Trk_Ymd_Fr, "'", "''") & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                strSql.AppendLine(" SH.TRK_YMD <= '" & Replace(.Trk_Ymd_To, "'", "''") & "' AND ")
            End If

            If .Inpman <> "" Then
                strSql.AppendLine(" SH.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If

            '伝票区分 検索指定
            If .DenkuCd <> "" Then
                ' The code is emitted as an unquoted integer when numeric and as a quoted string
                ' otherwise.
                Dim strDenkuCd As String
                If IsNumeric(.DenkuCd) = True Then
                    strDenkuCd = CStr(CInt(.DenkuCd))
                Else
                    strDenkuCd = "'" & Replace(.DenkuCd, "'", "''") & "'"
                End If
                ' In header-only mode the statement has no SB alias, so the filter checks for any
                ' detail with this code through EXISTS, and each header still appears once. In
                ' detail mode SB.DENKU_CD drops non-matching detail rows. Because SB is LEFT
                ' JOINed, this also drops headers that have no details. The subqueries also define
                ' SB, so this text is valid inside them too.
                If PI_GetHdOnly = True Then
                    strSql.AppendLine(" EXISTS (SELECT * FROM D32_SIR_BD AS SB2 WHERE SB2.DATA_NO = SH.DATA_NO AND SB2.KAISYA_CD = SH.KAISYA_CD AND SB2.DENKU_CD = " & strDenkuCd & ") AND ")
                Else
                    strSql.AppendLine(" SB.DENKU_CD = " & strDenkuCd & " AND ")
                End If
            End If

            '会社コード
            strSql.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Captures the finished condition before the builder is reused for the statement.
            strWhere = strSql.ToString

            ' Empties the builder so the SELECT starts from nothing.
            strSql.Length = 0
        End With

        ' Header columns come first and are returned in both modes.
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" SH.KAISYA_CD, ")
        strSql.AppendLine(" SH.DATA_NO, ")
        strSql.AppendLine(" SH.SETL_YMD, ")
        strSql.AppendLine(" SH.MON_SIMYMD, ")
        strSql.AppendLine(" SH.DEN_YMD, ")
        strSql.AppendLine(" SH.HAIT_YMD, ")
        strSql.AppendLine(" SH.TIKU_CD, ")
        strSql.AppendLine(" SH.DEN_NO, ")
        strSql.AppendLine(" SH.SIHSK_CD, ")
        strSql.AppendLine(" SH.SIRSK_CD, ")
        strSql.AppendLine(" SH.SIRSK_NM1, ")
        strSql.AppendLine(" SH.SIRSK_NM2, ")
        strSql.AppendLine(" SH.GOTANTOU, ")
        strSql.AppendLine(" SH.GENKAKE_FL, ")
        strSql.AppendLine(" SH.TAX_PROC_FL, ")
        strSql.AppendLine(" SH.JDATA_NO, ")
        strSql.AppendLine(" SH.JYU_NO, ")
        strSql.AppendLine(" SH.HDATA_NO, ")
        strSql.AppendLine(" SH.HTU_NO, ")
        strSql.AppendLine(" SH.TAN_CD, ")
        strSql.AppendLine(" SH.BUKA_CD, ")
        strSql.AppendLine(" SH.JIGYOU_CD, ")
        strSql.AppendLine(" SH.PROJ_CD, ")
        strSql.AppendLine(" SH.KENMEI, ")
        strSql.AppendLine(" SH.CHOKUSO_CD, ")
        strSql.AppendLine(" SH.CHOKUSO_NM1, ")
        strSql.AppendLine(" SH.CHOKUSO_NM2, ")
        strSql.AppendLine(" SH.POST_NO, ")
        strSql.AppendLine(" SH.ADR1, ")
        strSql.AppendLine(" SH.ADR2, ")
        strSql.AppendLine(" SH.ADR3, ")
        strSql.AppendLine(" SH.ADR4, ")
        strSql.AppendLine(" SH.TELNO, ")
        strSql.AppendLine(" SH.FAXNO, ")
        strSql.AppendLine(" SH.SIME_YMD, ")
        strSql.AppendLine(" SH.KEIJO_FL, ")
        strSql.AppendLine(" SH.TEKI_CD, ")
        strSql.AppendLine(" SH.TEKI_NM1, ")
        strSql.AppendLine(" SH.TEKI_NM2, ")
        strSql.AppendLine(" SH.TUKA_CD, ")
        strSql.AppendLine(" SH.RATE, ")
        strSql.AppendLine(" SH.SHIP_VIA, ")
        strSql.AppendLine(" SH.SIR_DEN_TYPE_FL, ")
        strSql.AppendLine(" SH.SIR_DATA_NO, ")
        strSql.AppendLine(" SH.SIR_DEN_NO, ")
        strSql.AppendLine(" SH.URI_DATA_NO, ")
        strSql.AppendLine(" SH.URI_DEN_NO, ")
        strSql.AppendLine(" SH.HAIFU_SUMI_FL, ")
        strSql.AppendLine(" SH.HAIFU_MEI_SEQ, ")
        strSql.AppendLine(" SH.HAIFU_MEI_KANZEI, ")
        strSql.AppendLine(" SH.HAIFU_MEI_KEIHI, ")
        strSql.AppendLine(" SH.HAIFU_MEI_SONOTA, ")
        strSql.AppendLine(" SH.MEMO, ")
        strSql.AppendLine(" SH.FILE_PATH, ")
        strSql.AppendLine(" SH.CHECK_FL, ")
        strSql.AppendLine(" SH.DEN_FL, ")
        strSql.AppendLine(" SH.TENSO_FL, ")
        strSql.AppendLine(" SH.SIH_FL, ")
        strSql.AppendLine(" SH.IMPORT_FL, ")
        strSql.AppendLine(" SH.TRK_YMD, ")
        strSql.AppendLine(" SH.MNT_YMD, ")
        strSql.AppendLine(" SH.CHG_YMD, ")
        strSql.AppendLine(" SH.INPMAN, ")
        strSql.AppendLine(" SH.CNTER, ")

        '明細取得処理の時のみ
        If PI_GetHdOnly = False Then

            ' Detail columns are added only when details are joined. Detail columns whose names
            ' clash with header columns get a Bd_ prefix, so the result has no duplicate names.
            strSql.AppendLine(" SB.MEI_SEQ, ")
            strSql.AppendLine(" SB.LINE_NO, ")
            strSql.AppendLine(" SB.DENKU_CD, ")
            strSql.AppendLine(" SB.JDATA_NO AS Bd_JDATA_NO, ")
            strSql.AppendLine(" SB.JYU_NO AS Bd_JYU_NO, ")
            strSql.AppendLine(" SB.JMEI_SEQ, ")
            strSql.AppendLine(" SB.HDATA_NO AS Bd_HDATA_NO, ")
            strSql.AppendLine(" SB.HTU_NO AS Bd_HTU_NO, ")
            strSql.AppendLine(" SB.HMEI_SEQ, ")
            strSql.AppendLine(" SB.UDATA_NO, ")
            strSql.AppendLine(" SB.UMEI_SEQ, ")
            strSql.AppendLine(" SB.SOUKO_CD, ")
            strSql.AppendLine(" SB.HIN_CD, ")
            strSql.AppendLine(" SB.LOT_RENBAN, ")
            strSql.AppendLine(" SB.LOT_NO, ")
            strSql.AppendLine(" SB.SELL_BY_YMD, ")
            strSql.AppendLine(" SB.HIN_NM1, ")
            strSql.AppendLine(" SB.KIKAKU, ")
            strSql.AppendLine(" SB.HIN_SYU_CD, ")
            strSql.AppendLine(" SB.KAZEI_CD, ")
            strSql.AppendLine(" SB.ZEIRIT, ")
            strSql.AppendLine(" SB.G_TANKA_FL, ")
            strSql.AppendLine(" SB.IRI_SUR, ")
            strSql.AppendLine(" SB.CASE_SUR, ")
            strSql.AppendLine(" SB.TANI_JUR, ")
            strSql.AppendLine(" SB.SUR, ")
            strSql.AppendLine(" SB.TANI_NM, ")
            strSql.AppendLine(" SB.JUR, ")
            strSql.AppendLine(" SB.TANKA, ")
            strSql.AppendLine(" SB.TANKA_ZEIOFF, ")
            strSql.AppendLine(" SB.JUR_TANKA_ZEIOFF, ")
            strSql.AppendLine(" SB.KIN, ")
            strSql.AppendLine(" SB.ZEIOFF, ")
            strSql.AppendLine(" SB.ZEI, ")
            strSql.AppendLine(" SB.IKKATUZEI, ")
            strSql.AppendLine(" SB.KAIK_IKKATUZEI, ")
            strSql.AppendLine(" SB.MIHA_IKKATUZEI, ")
            strSql.AppendLine(" SB.HAIFU_KIN, ")
            strSql.AppendLine(" SB.HAIFU_TANKA, ")
            strSql.AppendLine(" SB.JUR_HAIFU_TANKA, ")
            strSql.AppendLine(" SB.GAI_TANKA, ")
            strSql.AppendLine(" SB.GAI_KIN, ")
            strSql.AppendLine(" SB.BIKOU, ")
            strSql.AppendLine(" SB.BIKOU2, ")
            strSql.AppendLine(" SB.SEI_DATA_NO, ")
            strSql.AppendLine(" SB.CHECK_MK, ")
            strSql.AppendLine(" SB.TRADE_COST_FL, ")
            strSql.AppendLine(" SB.TRK_YMD AS Bd_TRK_YMD, ")
            strSql.AppendLine(" SB.MNT_YMD AS Bd_MNT_YMD, ")
            strSql.AppendLine(" SB.CHG_YMD AS Bd_CHG_YMD, ")
            strSql.AppendLine(" SB.INPMAN AS Bd_INPMAN, ")
            strSql.AppendLine(" SB.CNTER AS Bd_CNTER, ")
            ' Lookup tables are LEFT JOINed, so ISNULL turns a missing master row into '' or 0
            ' instead of NULL.
            strSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            strSql.AppendLine(" ISNULL(DK.TANKA_UPD_FL, " & 0 & ") AS TANKA_UPD_FL, ")
            strSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            strSql.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")
            strSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSql.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            strSql.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            strSql.AppendLine(" ISNULL(KH.ZEIRIT_KBN, 0) AS ZEIRIT_KBN, ")
            ' HH2 is joined on the detail's HDATA_NO. The counter falls back to -1 when no row was
            ' found.
            strSql.AppendLine(" ISNULL(HH2.CNTER, -1) AS Bd_CNTER_Htu, ")
            strSql.AppendLine(" ISNULL(HB.LINE_NO, 0) AS HLINE_NO, ")
            strSql.AppendLine(" ISNULL(HB.NOUKI_YMD, '') AS HMeiNoukiYmd, ")
            strSql.AppendLine(" ISNULL(HB.SUR, 0) AS HtuSur, ")
            strSql.AppendLine(" ISNULL(HB.JUR, 0) AS HtuJur, ")
            strSql.AppendLine(" ISNULL(HB.KIN, 0) AS HtuKin, ")
            strSql.AppendLine(" ISNULL(HB.NYUUKA_FL, " & 0 & ") AS NYUUKA_FL, ")

            ' These values come from the D23_G subquery; a detail with no aggregate row reads as
            ' 0.
            strSql.AppendLine(" ISNULL(D23_G.NyuukaCnt, 0) AS NyuukaCnt, ")
            strSql.AppendLine(" ISNULL(D23_G.NyuukaSur, 0) AS NyuukaSur, ")
            strSql.AppendLine(" ISNULL(D23_G.NyuukaJur, 0) AS NyuukaJur, ")
            strSql.AppendLine(" ISNULL(D23_G.NyuukaKin, 0) AS NyuukaKin, ")

            ' Count of D12_URI_BD rows sharing this detail's nonzero lot serial.
            strSql.AppendLine(" ISNULL(D12_G.LotUriCnt, 0) AS LotUriCnt, ")

            ' Count of D42_NYUSYU_BD rows sharing this detail's nonzero lot serial.
            strSql.AppendLine(" ISNULL(D42_G.LotNskCnt, 0) AS LotNskCnt, ")

            ' Count of D62_PRD_BD rows sharing this detail's nonzero lot serial.
            strSql.AppendLine(" ISNULL(D62_G.LotPrdCnt, 0) AS LotPrdCnt, ")

            strSql.AppendLine(" ISNULL(R33.LOT_IN_YMD, '') AS LOT_IN_YMD, ")
            strSql.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            strSql.AppendLine(" ISNULL(HN.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            strSql.AppendLine(" ISNULL(HN.LOT_FL, " & 0 & ") AS Hin_LOT_FL, ")
            strSql.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            strSql.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            strSql.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            strSql.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            strSql.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")
            strSql.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")

        End If

        ' These header-level lookups are present in both modes. Each counter defaults to -1 when
        ' its joined row is absent.
        strSql.AppendLine(" ISNULL(HH.CNTER, -1) AS CNTER_Htu, ")
        strSql.AppendLine(" ISNULL(JH.CNTER, -1) AS CNTER_Jyu, ")

        strSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
        strSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        strSql.AppendLine(" ISNULL(SR.KNG_HSU_FL, " & 0 & ") AS KNG_HSU_FL, ")
        strSql.AppendLine(" ISNULL(SR.TAX_HSU_FL, " & 0 & ") AS TAX_HSU_FL, ")
        strSql.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")
        strSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        strSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' This last column has no trailing comma, which closes the list in both modes; the detail
        ' block always ends with a comma.
        strSql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")
        ' Every join below also requires KAISYA_CD to equal the current company code.
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D31_SIR_HD AS SH ")
        ' HH is joined on the header's HDATA_NO, while HH2 further down uses the detail's.
        strSql.AppendLine(" LEFT JOIN D21_HTU_HD AS HH ON ")
        strSql.AppendLine("   HH.HDATA_NO = SH.HDATA_NO AND ")
        strSql.AppendLine("   HH.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        strSql.AppendLine("   JH.JDATA_NO = SH.JDATA_NO AND ")
        strSql.AppendLine("   JH.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        strSql.AppendLine("   TI.TIKU_CD = SH.TIKU_CD AND ")
        strSql.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        strSql.AppendLine("   SR.SIRSK_CD = SH.SIRSK_CD AND ")
        strSql.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
        strSql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSql.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
        strSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' M29_TANTO is joined a second time under another alias, so the entry person's name
        ' (INPMAN) is looked up separately from TAN_CD.
        strSql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        strSql.AppendLine("   M29_INP.TAN_CD = SH.INPMAN AND ")
        strSql.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        '明細取得処理の時のみ
        If PI_GetHdOnly = False Then

            ' A LEFT JOIN gives one row per detail line. A header with no details still appears
            ' once, with NULL detail columns.
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSql.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ")
            strSql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSql.AppendLine("   SK.SOUKO_CD = SB.SOUKO_CD AND ")
            strSql.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSql.AppendLine("   HS.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
            strSql.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' This join matches only on the tax code and has no company-code condition.
            strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            strSql.AppendLine("  (SB.KAZEI_CD = KH.KAZEI) ")

            strSql.AppendLine(" LEFT JOIN D21_HTU_HD AS HH2 ON ")
            strSql.AppendLine("   HH2.HDATA_NO = SB.HDATA_NO AND ")
            strSql.AppendLine("   HH2.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The D22_HTU_BD row is found through the detail's HDATA_NO and HMEI_SEQ pair.
            strSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            strSql.AppendLine("   HB.HDATA_NO = SB.HDATA_NO AND ")
            strSql.AppendLine("   HB.HMEI_SEQ = SB.HMEI_SEQ AND ")
            strSql.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")

            '------------------------------------------------------------------------------------
            strSql.AppendLine(" LEFT JOIN ")
            ' Aggregates D23_HTU_NYUUKA rows per detail line. The grouping key is the company,
            ' DATA_NO and MEI_SEQ, and the subquery is joined back on DATA_NO and MEI_SEQ. For
            ' example, a detail with two D23 rows of SIR_SUR 5 and 3 gives NyuukaCnt 2 and
            ' NyuukaSur 8.
            strSql.AppendLine("  (")

            strSql.AppendLine()
            ' A "---" line is an SQL line comment. AppendLine ends it with a newline, so the
            ' following SELECT is not commented out.
            strSql.AppendLine("--- 発注入荷履歴_集計 ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ, ")
            ' COUNT on a column skips NULLs, so a detail with no D23 match counts 0. Its SUMs are
            ' NULL, and the outer ISNULL turns them into 0.
            strSql.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            strSql.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            strSql.AppendLine(" SUM(D23.SIR_JUR) AS NyuukaJur, ")
            strSql.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS SH ")
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D23_HTU_NYUUKA AS D23 ON ")
            strSql.AppendLine("   D23.HDATA_NO = SB.HDATA_NO AND ")
            strSql.AppendLine("   D23.HMEI_SEQ = SB.HMEI_SEQ AND ")
            strSql.AppendLine("   D23.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            ' Reusing strWhere limits the aggregation to the same headers as the outer query. SH
            ' and SB are both defined in this subquery, so its conditions resolve here.
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ ")

            strSql.AppendLine()
            strSql.AppendLine("  ) AS D23_G ON ")
            strSql.AppendLine("   D23_G.DATA_NO = SB.DATA_NO AND ")
            strSql.AppendLine("   D23_G.MEI_SEQ = SB.MEI_SEQ ")

            '------------------------------------------------------------------------------------
            strSql.AppendLine(" LEFT JOIN ")
            ' Counts D12_URI_BD rows that share the detail's lot serial, grouped per detail line.
            strSql.AppendLine("  (")

            strSql.AppendLine()
            strSql.AppendLine("--- 売上ボディ_集計 ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ, ")
            strSql.AppendLine(" COUNT(D12.MEI_SEQ) AS LotUriCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS SH ")
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            ' Lot serial 0 is excluded, so a detail without a lot is not matched to every other
            ' zero-lot row, and its count stays 0.
            strSql.AppendLine("   D12.LOT_RENBAN <> 0 AND ")
            strSql.AppendLine("   D12.LOT_RENBAN = SB.LOT_RENBAN AND ")
            strSql.AppendLine("   D12.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ ")

            strSql.AppendLine()
            strSql.AppendLine("  ) AS D12_G ON ")
            strSql.AppendLine("   D12_G.DATA_NO = SB.DATA_NO AND ")
            strSql.AppendLine("   D12_G.MEI_SEQ = SB.MEI_SEQ ")

            '------------------------------------------------------------------------------------
            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            ' Same per-detail lot count as the D12 subquery, against D42_NYUSYU_BD.
            strSql.AppendLine("--- 出庫ボディ_集計 ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ, ")
            strSql.AppendLine(" COUNT(D42.MEI_SEQ) AS LotNskCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS SH ")
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS D42 ON ")
            ' Zero lot serials are excluded here for the same reason as in the D12 subquery.
            strSql.AppendLine("   D42.LOT_RENBAN <> 0 AND ")
            strSql.AppendLine("   D42.LOT_RENBAN = SB.LOT_RENBAN AND ")
            strSql.AppendLine("   D42.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ ")

            strSql.AppendLine()
            strSql.AppendLine("  ) AS D42_G ON ")
            strSql.AppendLine("   D42_G.DATA_NO = SB.DATA_NO AND ")
            strSql.AppendLine("   D42_G.MEI_SEQ = SB.MEI_SEQ ")

            '------------------------------------------------------------------------------------
            strSql.AppendLine(" LEFT JOIN ")
            strSql.AppendLine("  (")

            strSql.AppendLine()
            ' Same per-detail lot count, against D62_PRD_BD.
            strSql.AppendLine("--- 生産ボディ_集計 ")
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ, ")
            strSql.AppendLine(" COUNT(D62.MEI_SEQ) AS LotPrdCnt ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS SH ")
            strSql.AppendLine(" LEFT JOIN D32_SIR_BD AS SB ON ")
            strSql.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
            strSql.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN D62_PRD_BD AS D62 ON ")
            ' Excluding lot serial 0 keeps detail lines without a lot at a count of 0.
            strSql.AppendLine("   D62.LOT_RENBAN <> 0 AND ")
            strSql.AppendLine("   D62.LOT_RENBAN = SB.LOT_RENBAN AND ")
            strSql.AppendLine("   D62.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(strWhere)
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" SB.KAISYA_CD, SB.DATA_NO, SB.MEI_SEQ ")

            strSql.AppendLine()
            strSql.AppendLine("  ) AS D62_G ON ")
            strSql.AppendLine("   D62_G.DATA_NO = SB.DATA_NO AND ")
            strSql.AppendLine("   D62_G.MEI_SEQ = SB.MEI_SEQ  ")

            '------------------------------------------------------------------------------------

            strSql.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
            ' The R33_LOT row is found by lot serial. LOT_IN_YMD falls back to '' when there is
            ' none.
            strSql.AppendLine("   R33.LOT_RENBAN = SB.LOT_RENBAN AND ")
            strSql.AppendLine("   R33.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The item master is joined on the detail's HIN_CD; its columns are read under Hin_
            ' aliases.
            strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSql.AppendLine("   HN.HIN_CD = SB.HIN_CD AND ")
            strSql.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The D07_JYU_BD row is found through the detail's JDATA_NO and JMEI_SEQ pair; only
            ' its LINE_NO is read.
            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSql.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ")
            strSql.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ AND ")
            strSql.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        End If

        ' The outer query is filtered by the same condition text as the subqueries.
        strSql.AppendLine("WHERE ")
        strSql.AppendLine(strWhere)

        'Order設定---------------------------------------------------------------------------------
        strSql.AppendLine("ORDER BY ")

        With m_Joken
            ' When no order is given, rows sort by header number and then by detail line number
            ' when details are joined.
            If .OrderBy = "" Then
                strSql.AppendLine(" SH.DATA_NO ASC ")

                '明細取得処理の時のみ
                If PI_GetHdOnly = False Then
                    ' SB.LINE_NO is only valid when SB is joined, so header-only mode sorts by
                    ' DATA_NO alone.
                    strSql.AppendLine(" , SB.LINE_NO ASC ")
                End If

            Else
                ' A supplied OrderBy is inserted as written. It may only name aliases that exist
                ' in the chosen mode, so SB columns can be used only when details are fetched.
                strSql.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        ' The returned text is the complete statement, ending with the ORDER BY clause.
        MakeSqlRead = strSql.ToString

    End Function

    '***************************************************************
    '機能：カンマ区切りのコード一覧をIN句用の文字列リテラル一覧に編集
    '***************************************************************
    Private Function MakeSqlInList(ByVal PI_List As String) As String
        ' Splitting happens before any quote handling, so every comma acts as a separator, even
        ' one inside quotes. Empty items are kept: "A,,B" gives 'A','','B'.
        Dim sbList As New StringBuilder()
        For Each strItem As String In PI_List.Split(","c)
            Dim strCd As String = strItem.Trim()
            ' An item already wrapped in quotes is unwrapped and its doubled quotes are undone, so
            ' it is not quoted twice. For example, 'B' and B both end up as 'B'. The length test
            ' stops a lone "'" from being treated as wrapped.
            If strCd.Length >= 2 AndAlso strCd.StartsWith("'") AndAlso strCd.EndsWith("'") Then
                strCd = strCd.Substring(1, strCd.Length - 2).Replace("''", "'")
            End If
            ' A comma is written before every item except the first.
            If sbList.Length > 0 Then
                sbList.Append(",")
            End If
            ' Each code is re-quoted with single quotes doubled, giving "A, 'B'" → 'A','B'.
            sbList.Append("'" & Replace(strCd, "'", "''") & "'")
        Next
        Return sbList.ToString
    End Function

End Class
