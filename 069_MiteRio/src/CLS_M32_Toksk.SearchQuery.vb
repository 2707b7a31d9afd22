' Builds the SQL SELECT statement that reads rows of the trading-partner master table M32_TOKSK,
' together with display names looked up from related master tables. FncMakeSqlRead first writes a
' fixed column list and LEFT JOINs, then turns each filled-in field of m_Joken into one condition
' of the WHERE clause, and ends with a company-code condition and a sort order. FncSqlStr and
' FncSqlNum prepare single values before they are placed in the statement. Everything is read from
' m_Joken and FK01.gstrKaiCd at the moment of the call, so the search fields must be set before
' the SQL is built.
Imports System.Text

Partial Public Class CLS_M32_Toksk '取引先マスタ(FIXL)M32_TOKSK

#Region "モジュール変数"

#End Region

#Region "private関数"

    ''' <summary>
    ''' SQL文作成：読込
    ''' </summary>
    ''' <returns>strReturn：作成したSQL文</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead() As String

        ' The statement is assembled line by line with AppendLine, so every fragment ends in a
        ' line break and adjacent fragments never run together even where a fragment lacks a
        ' trailing space.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")

        ' Returns every column of the partner row, followed by the looked-up names; each alias
        ' below is the column name callers read from the result set.
        strSQL.AppendLine(" TK.* , ")
        ' With a LEFT JOIN, a code that has no master row gives NULL. IsNull (SQL Server) turns
        ' that into an empty string, or 0 for numeric columns, so callers always receive a value
        ' and the partner row itself is never dropped.
        strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS EIG_TNT_RM, ")
        strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' Writes one name column per banner category. For example, i = 3 yields
        ' "IsNull(TKB3.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM3,". The aliases TKB1 to TKB5 must match
        ' the five joins written by the second loop below.
        For i = 1 To 5 '取引先バナー区分は1～5まで
            strSQL.AppendLine(" IsNull(TKB" & i & ".TOKSK_BNR_NM, '') AS TOKSK_BNR_NM" & i & ", ")
        Next
        strSQL.AppendLine(" IsNull(TI.TIKU_NM, '') AS TIKU_NM, ")
        strSQL.AppendLine(" IsNull(KS_TUDO.KAISYU_NM, '') AS KAISYU_NM_TUDO, ")
        strSQL.AppendLine(" IsNull(KS1.KAISYU_NM, '') AS KAISYU_NM1, ")
        strSQL.AppendLine(" IsNull(KS2.KAISYU_NM, '') AS KAISYU_NM2, ")
        strSQL.AppendLine(" IsNull(KS3.KAISYU_NM, '') AS KAISYU_NM3, ")
        strSQL.AppendLine(" IsNull(KS_C.KAISYU_NM, '') AS CHUKET_KAISYU_NM, ")
        strSQL.AppendLine(" IsNull(KS_H.KAISYU_NM, '') AS HONKET_KAISYU_NM, ")
        strSQL.AppendLine(" IsNull(UN.UNSOU_NM, '') AS UNSOU_NM, ")
        strSQL.AppendLine(" IsNull(SF.SOUFU_RM, '') AS SOUFU_RM, ")
        strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
        strSQL.AppendLine(" IsNull(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
        strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM, ")
        strSQL.AppendLine(" IsNull(TU.TUKA_NM, '') AS TUKA_NM, ")
        strSQL.AppendLine(" IsNull(TA.TAN_NM, '') AS INPMAN_NM, ")
        ' These columns come from TK2, the partner row named by this row's SEQSK_CD. The OYA_
        ' prefix keeps them apart from the same-named columns of TK, which TK.* already returns.
        strSQL.AppendLine(" IsNull(TK2.TOKSK_RM, '') AS SEQSK_RM, ")
        strSQL.AppendLine(" IsNull(TK2.SEK_PRN_FL, 0) AS OYA_SEK_PRN_FL, ")
        strSQL.AppendLine(" IsNull(TK2.SEIQ_SIM_YMD, '') AS OYA_SEIQ_SIM_YMD, ")
        strSQL.AppendLine(" IsNull(TK2.SIME_TIME, '') AS OYA_SIME_TIME, ")
        strSQL.AppendLine(" IsNull(TK2.SEIQ_KAKUTEI_YMD, '') AS OYA_SEIQ_KAKUTEI_YMD, ")
        strSQL.AppendLine(" IsNull(TK2.KAKUTEI_TIME, '') AS OYA_KAKUTEI_TIME, ")
        ' This is the last column of the list, so it has no trailing comma; a column added after
        ' it needs a comma put back here.
        strSQL.AppendLine(" IsNull(TK2.SEIQ_FL, 0) AS OYA_SEIQ_FL ")

        strSQL.AppendLine("FROM ")
        ' TK is the row being searched. Each join below also requires KAISYA_CD to equal the
        ' current company code, so a lookup never takes its name from another company's master
        ' row.
        strSQL.AppendLine(" M32_TOKSK AS TK ")

        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSQL.AppendLine("  TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSQL.AppendLine("  JG.JIGYOU_CD = TK.JIGYOU_CD AND JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' M31_TOKSK_BNR holds all five banner categories in one table. Join i keeps only rows
        ' whose TOKSK_BNR_KBN is the quoted number i, and matches them against the partner column
        ' TOKSK_BNR_CDi.
        For i = 1 To 5
            strSQL.AppendLine(" LEFT JOIN M31_TOKSK_BNR AS TKB" & i & " ON ")
            strSQL.AppendLine("  TKB" & i & ".TOKSK_BNR_KBN = '" & i & "' AND ")
            strSQL.AppendLine("  TKB" & i & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & i & " AND TKB" & i & ".KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        Next
        ' M32_TOKSK is joined to itself: TK2 is the row whose TOKSK_CD equals TK.SEQSK_CD. When
        ' SEQSK_CD is empty or unmatched, the OYA_ columns fall back to '' or 0.
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK2 ON ")
        strSQL.AppendLine("  TK2.TOKSK_CD = TK.SEQSK_CD AND TK2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        strSQL.AppendLine("  TI.TIKU_CD = TK.TIKU_CD AND TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' M23_KAISYU is joined six times under separate aliases, one for each collection-code
        ' column of the partner. Every join accepts only rows with LINE_NO = 1, so a code's other
        ' lines never supply a name.
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS_TUDO ON ")
        strSQL.AppendLine("  KS_TUDO.KAISYU_CD = TK.KAISYU_CD_TUDO AND KS_TUDO.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS_TUDO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS1 ON ")
        strSQL.AppendLine("  KS1.KAISYU_CD = TK.KAISYU_CD1 AND KS1.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS2 ON ")
        strSQL.AppendLine("  KS2.KAISYU_CD = TK.KAISYU_CD2 AND KS2.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS3 ON ")
        strSQL.AppendLine("  KS3.KAISYU_CD = TK.KAISYU_CD3 AND KS3.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS3.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS_C ON ")
        strSQL.AppendLine("  KS_C.KAISYU_CD = TK.CHUKET_KAISYU_CD AND KS_C.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS_C.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS_H ON ")
        strSQL.AppendLine("  KS_H.KAISYU_CD = TK.HONKET_KAISYU_CD AND KS_H.LINE_NO = 1 AND ")
        strSQL.AppendLine("  KS_H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M35_UNSOU AS UN ON ")
        strSQL.AppendLine("  UN.UNSOU_CD = TK.UNSOU_CD AND ")
        strSQL.AppendLine("  UN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M36_SOUFU AS SF ON ")
        strSQL.AppendLine("  SF.SOUFU_CD = TK.SOUFU_CD AND ")
        strSQL.AppendLine("  SF.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        strSQL.AppendLine("  KZ.KOZA_CD = TK.KOZA_CD AND ")
        strSQL.AppendLine("  KZ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        strSQL.AppendLine("  SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND ")
        strSQL.AppendLine("  SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TA ON ")
        strSQL.AppendLine("  TA.TAN_CD = TK.INPMAN AND ")
        strSQL.AppendLine("  TA.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M65_TUKA AS TU ON ")
        strSQL.AppendLine("  TU.TUKA_CD = TK.TUKA_CD AND ")
        strSQL.AppendLine("  TU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' WHERE is always written. Every optional condition below ends with "AND", and the
        ' company-code condition written last is unconditional, so it closes the chain whether
        ' zero or all filters are set. Moving it, or making it conditional, would leave a dangling
        ' AND.
        With m_Joken

            '条件
            strSQL.AppendLine("WHERE ")
            '取引先CD
            If .Cd1 <> "" Then
                ' In VB, comparing Nothing with "" is treated as equal, so each "<> """ test below
                ' skips a field that is either empty or Nothing. Cd1 and Cd2 form an inclusive
                ' range on the code, compared as strings, and either end may be given alone.
                strSQL.AppendLine(" TK.TOKSK_CD >= '" & FncSqlStr(.Cd1) & "' AND ")
            End If
            If .Cd2 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_CD <= '" & FncSqlStr(.Cd2) & "' AND ")
            End If
            If .Cd_Not <> "" Then
                strSQL.AppendLine(" TK.TOKSK_CD <> '" & FncSqlStr(.Cd_Not) & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' Cd_Like is wrapped in % on both sides, so it matches the text anywhere in the
                ' code. Cd_Not removes exactly one code.
                strSQL.AppendLine(" TK.TOKSK_CD LIKE '%" & Com06_ForSql(.Cd_Like, False) & "%' AND ")
            End If

            '取引先漢字名称
            If .Km_Like <> "" Then
                ' LOWER is applied to both the column and the pattern, so the match ignores case.
                ' The N prefix makes the literal a Unicode string, which keeps non-ASCII
                ' characters in the pattern.
                strSQL.AppendLine(" LOWER(TK.TOKSK_KM) LIKE LOWER(N'%" & Com06_ForSql(.Km_Like, False) & "%') AND ")
            End If

            '取引先
            If .Nm_Like <> "" Then
                ' A partner matches when either name column contains the text. The parentheses
                ' keep the OR from splitting the surrounding AND chain; the same applies to the
                ' four address columns in the address condition.
                strSQL.AppendLine(" (LOWER(TK.TOKSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(.Nm_Like, False) & "%') OR LOWER(TK.TOKSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(.Nm_Like, False) & "%')) AND ")
            End If

            '取引先略称
            If .Rm_Like <> "" Then
                strSQL.AppendLine(" LOWER(TK.TOKSK_RM) LIKE LOWER(N'%" & Com06_ForSql(.Rm_Like, False) & "%') AND ")
            End If

            '弥生取引先コード上位 計上部署 取引先
            If .YayoiHjo <> "" Then
                strSQL.AppendLine(" LOWER(TK.YAYOI_HJO) = LOWER(N'" & Com06_ForSql(.YayoiHjo, False) & "') AND ")
            End If

            '部署 取引先 弥生取引先コード下位
            If .BugyoTorisk <> "" Then
                strSQL.AppendLine(" LOWER(TK.BUGYO_TORISK) = LOWER('" & Com06_ForSql(.BugyoTorisk, False) & "') AND ")
            End If

            '代障情報 取引先 弥生取引先コード下位
            If .DaijinHjo <> "" Then
                strSQL.AppendLine(" LOWER(TK.DAIJIN_HJO) = LOWER('" & Com06_ForSql(.DaijinHjo, False) & "') AND ")
            End If

            '地区CD
            If .TikuCd <> "" Then
                strSQL.AppendLine(" TK.TIKU_CD = '" & FncSqlStr(.TikuCd) & "' AND ")
            End If

            '郵便番号
            If .PostNo <> "" Then
                strSQL.AppendLine(" TK.POST_NO = N'" & Com06_ForSql(.PostNo, False) & "' AND ")
            End If

            '住所
            If .Adr_Like <> "" Then
                strSQL.AppendLine(" (LOWER(TK.ADR1) LIKE LOWER(N'%" & Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(TK.ADR2) LIKE LOWER(N'%" & Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(TK.ADR3) LIKE LOWER(N'%" & Com06_ForSql(.Adr_Like, False) & "%') OR LOWER(TK.ADR4) LIKE LOWER(N'%" & Com06_ForSql(.Adr_Like, False) & "%')) AND ")
            End If

            '電話番号
            If .TelNo <> "" Then
                strSQL.AppendLine(" LOWER(TK.TELNO) = LOWER(N'" & Com06_ForSql(.TelNo, False) & "') AND ")
            End If

            'FaxNo
            If .FaxNo <> "" Then
                strSQL.AppendLine(" LOWER(TK.FAXNO) = LOWER(N'" & Com06_ForSql(.FaxNo, False) & "') AND ")
            End If

            'メールNo
            If .MailNo <> "" Then
                strSQL.AppendLine(" LOWER(TK.MAILNO) = LOWER(N'" & Com06_ForSql(.MailNo, False) & "') AND ")
            End If

            'Url
            If .Url <> "" Then
                strSQL.AppendLine(" LOWER(TK.URL) = LOWER(N'" & Com06_ForSql(.Url, False) & "') AND ")
            End If

            '御担当
            If .Gotantou <> "" Then
                strSQL.AppendLine(" LOWER(TK.GOTANTOU) = LOWER(N'" & Com06_ForSql(.Gotantou, False) & "') AND ")
            End If

            ' SimeType is a bit mask: 1 selects SIME_TYPE 0, 2 selects 1, and 4 selects 2, with
            ' the selected types joined by OR. For example, SimeType = 5 gives "( TK.SIME_TYPE = 0
            ' OR  TK.SIME_TYPE = 2 ) AND".
            If .SimeType <> 0 Then
                Dim wstrSql As String = ""

                If (.SimeType And 1) > 0 Then     '締日サイクル
                    wstrSql = " TK.SIME_TYPE = 0 "
                End If

                If (.SimeType And 2) > 0 Then         '締月サイクル
                    If wstrSql <> "" Then
                        wstrSql = wstrSql & " OR "
                    End If

                    wstrSql = wstrSql & " TK.SIME_TYPE = 1 "
                End If

                If (.SimeType And 4) > 0 Then           '締その他
                    If wstrSql <> "" Then
                        wstrSql = wstrSql & " OR "
                    End If

                    wstrSql = wstrSql & " TK.SIME_TYPE = 2 "
                End If


                strSQL.AppendLine(" (" & wstrSql & ") AND ")
            End If

            '締日
            If .SimeYmd_Any <> "" Then
                ' One value is tested against all three closing-day columns, so a partner matches
                ' if any of them equals it. The value passes through FncSqlNum and is written
                ' unquoted.
                strSQL.AppendLine(" (TK.SIME_YMD1 = " & FncSqlNum(.SimeYmd_Any) & " OR TK.SIME_YMD2 = " & FncSqlNum(.SimeYmd_Any) & " OR TK.SIME_YMD3 = " & FncSqlNum(.SimeYmd_Any) & ") AND ")
            End If

            '注決区分
            If .ChuKetMd <> "" Then
                strSQL.AppendLine(" TK.CHUKET_MD = '" & FncSqlStr(.ChuKetMd) & "' AND ")
            End If

            '本決区分
            If .HonKetMd <> "" Then
                strSQL.AppendLine(" TK.HONKET_MD = '" & FncSqlStr(.HonKetMd) & "' AND ")
            End If

            '現掛区分
            If .GenKakeFl <> enmFindGenKakeFl.All Then
                ' The enum field is written as its numeric value and compared with the column
                ' unquoted. The All member means no filter, and the other enum-based filters below
                ' follow the same rule.
                strSQL.AppendLine(" TK.GEN_KAKE_KBN = " & .GenKakeFl & " AND ")
            End If

            '手数料有無
            If .TesuuryoFl <> enmFindTesuuryoFl.All Then
                strSQL.AppendLine(" TK.TESUURYO_FL = " & .TesuuryoFl & " AND ")
            End If

            '手形サイト
            If .TegataSite <> "" Then
                strSQL.AppendLine(" TK.TEGATA_SITE = " & FncSqlNum(.TegataSite) & " AND ")
            End If

            '納品書印字
            If .NhnPrnFl <> enmFindNhnPrnFl.All Then
                strSQL.AppendLine(" TK.NHN_PRN_FL = " & .NhnPrnFl & " AND ")
            End If

            '運送CD
            If .UnsouCd <> "" Then
                strSQL.AppendLine(" TK.UNSOU_CD = '" & FncSqlStr(.UnsouCd) & "' AND ")
            End If

            '送付CD
            If .SoufuCd <> "" Then
                strSQL.AppendLine(" TK.SOUFU_CD = '" & FncSqlStr(.SoufuCd) & "' AND ")
            End If

            '請求書印字
            If .SekPrnFl <> enmFindSekPrnFl.All Then
                strSQL.AppendLine(" TK.SEK_PRN_FL = " & .SekPrnFl & " AND ")
            End If

            '取引先種別
            If .TokskSyubetu <> enmFindTokskSyubetu.All Then
                strSQL.AppendLine(" TK.TOKSK_SYUBETU = " & .TokskSyubetu & " AND ")
            End If

            '取引先区分：1
            If .TokskKbn1 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
            End If

            '取引先区分：2
            If .TokskKbn2 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
            End If

            '取引先区分：3
            If .TokskKbn3 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
            End If

            '取引先区分：4
            If .TokskKbn4 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
            End If

            '取引先区分：5
            If .TokskKbn5 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
            End If

            '個人法人
            If .KngHsuFl <> enmFindKngHsuFl.All Then
                strSQL.AppendLine(" TK.KNG_HSU_FL = " & .KngHsuFl & " AND ")
            End If

            '事業所CD
            If .JigyouCd <> "" Then
                strSQL.AppendLine(" TK.JIGYOU_CD = '" & FncSqlStr(.JigyouCd) & "' AND ")
            End If

            '営業担当者CD
            If .EigTntCd <> "" Then
                strSQL.AppendLine(" TK.EIG_TNT_CD = '" & FncSqlStr(.EigTntCd) & "' AND ")
            End If

            '外国入力
            If .GaikokuFl <> enmFindGaikokuFl.All Then
                strSQL.AppendLine(" TK.GAIKOKU_FL = " & .GaikokuFl & " AND ")
            End If

            '取引先バナー区分：1
            If .TokskBnrCd1 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_BNR_CD1 = '" & FncSqlStr(.TokskBnrCd1) & "' AND ")
            End If

            '取引先バナー区分：2
            If .TokskBnrCd2 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_BNR_CD2 = '" & FncSqlStr(.TokskBnrCd2) & "' AND ")
            End If

            '取引先バナー区分：3
            If .TokskBnrCd3 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_BNR_CD3 = '" & FncSqlStr(.TokskBnrCd3) & "' AND ")
            End If

            '取引先バナー区分：4
            If .TokskBnrCd4 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_BNR_CD4 = '" & FncSqlStr(.TokskBnrCd4) & "' AND ")
            End If

            '取引先バナー区分：5
            If .TokskBnrCd5 <> "" Then
                strSQL.AppendLine(" TK.TOKSK_BNR_CD5 = '" & FncSqlStr(.TokskBnrCd5) & "' AND ")
            End If

            '親区分
            If .OyaFl <> enmFindOyaFl.All Then
                strSQL.AppendLine(" TK.OYA_FL = " & .OyaFl & " AND ")
            End If

            '請求取引先コード
            If .SeqskCd <> "" Then
                strSQL.AppendLine(" TK.SEQSK_CD = '" & FncSqlStr(.SeqskCd) & "' AND ")
            End If

            '入金グループ
            If .NyukinGrpKbn <> "" Then
                strSQL.AppendLine(" TK.NYUKIN_GRP_KBN = N'" & FncSqlStr(.NyukinGrpKbn) & "' AND ")
            End If

            '締日
            If .Simebi <> "" Then
                ' Unlike the closing-day condition above, this one tests only SIME_YMD1, and the
                ' value is quoted as a string.
                strSQL.AppendLine(" TK.SIME_YMD1 = '" & FncSqlStr(.Simebi) & "' AND ")
            End If

            '課税種類
            If .TkaSyurui <> enmFindTkaSyurui.All Then
                strSQL.AppendLine(" TK.TKA_SYURUI = " & .TkaSyurui & " AND ")
            End If

            '課掛率
            If .TkaKakeRate <> "" Then
                strSQL.AppendLine(" TK.TKA_KAKE_RATE = " & FncSqlNum(.TkaKakeRate) & " AND ")
            End If

            '課税処理区分
            If .TaxProcKbn <> 0 Then
                ' TaxProcKbn is a bit mask, appended in the order 2, 4, 1, 8. Bit 2 selects
                ' TAX_PROC_FL 1 or 3, bit 4 selects 2, bit 1 selects 0, and bit 8 selects 9. For
                ' example, TaxProcKbn = 6 gives "( TK.TAX_PROC_FL = 1 OR  TK.TAX_PROC_FL = 3  OR
                ' TK.TAX_PROC_FL = 2 ) AND".
                Dim wstrSql As String = ""

                If (.TaxProcKbn And 2) > 0 Then        '課税区分:1 帳票出力に表示する消費税額
                    wstrSql = " TK.TAX_PROC_FL = 1" & " OR " & " TK.TAX_PROC_FL = 3 "
                End If

                If (.TaxProcKbn And 4) > 0 Then          '課税区分:2 消費税込
                    If wstrSql <> "" Then
                        wstrSql = wstrSql & " OR "
                    End If

                    wstrSql = wstrSql & " TK.TAX_PROC_FL = 2 "
                End If

                If (.TaxProcKbn And 1) > 0 Then                '課税区分:0 消費税ないもの
                    If wstrSql <> "" Then
                        wstrSql = wstrSql & " OR "
                    End If

                    wstrSql = wstrSql & " TK.TAX_PROC_FL = 0 "
                End If

                If (.TaxProcKbn And 8) > 0 Then                '課税区分:9
                    If wstrSql <> "" Then
                        wstrSql = wstrSql & " OR "
                    End If

                    wstrSql = wstrSql & " TK.TAX_PROC_FL = 9 "
                End If


                strSQL.AppendLine(" (" & wstrSql & ") AND ")
            End If

            '消費税端数区分
            If .TaxHsuKbn <> enmFindTaxHsuKbn.All Then
                strSQL.AppendLine(" TK.TAX_HSU_FL = " & .TaxHsuKbn & " AND ")
            End If

            '口座CD
            If .KozaCd <> "" Then
                strSQL.AppendLine(" TK.KOZA_CD = '" & FncSqlStr(.KozaCd) & "' AND ")
            End If

            '相殺仕入先CD
            If .SousaiSirskCd <> "" Then
                strSQL.AppendLine(" TK.SOUSAI_SIRSK_CD = '" & FncSqlStr(.SousaiSirskCd) & "' AND ")
            End If

            '依頼人名
            If .IraininNm <> "" Then
                ' The name is trimmed before quoting, so leading or trailing spaces typed into the
                ' search field do not take part in the comparison. The "<> """ test has already
                ' excluded Nothing, so Trim is never called on it.
                strSQL.AppendLine(" TK.IRAININ_NM = N'" & FncSqlStr(.IraininNm.Trim) & "' AND ")
            End If

            '預り金支払算定日
            If .Ysn_t_day <> "" Then
                strSQL.AppendLine(" TK.YSN_T_DAY  = " & FncSqlNum(.Ysn_t_day) & " AND ")
            End If

            '預り金支払算定額
            If .Ysn_t_gak <> 0 Then
                ' The amount is numeric and written directly, with 0 serving as the no-filter
                ' value. The same holds for the accumulated amount below.
                strSQL.AppendLine(" TK.YSN_T_GAK  = " & .Ysn_t_gak & " AND ")
            End If

            '預り金累積算定日
            If .Ysn_r_day <> "" Then
                strSQL.AppendLine(" TK.YSN_R_DAY  = " & FncSqlNum(.Ysn_r_day) & " AND ")
            End If

            '預り金累積算定額
            If .Ysn_r_gak <> 0 Then
                strSQL.AppendLine(" TK.YSN_R_GAK  = " & .Ysn_r_gak & " AND ")
            End If

            '通貨
            If .TukaCd <> "" Then
                strSQL.AppendLine(" TK.TUKA_CD = '" & FncSqlStr(.TukaCd) & "' AND ")
            End If

            '備考
            If .Bikou <> "" Then
                strSQL.AppendLine(" LOWER(TK.BIKOU) = LOWER(N'" & Com06_ForSql(.Bikou, False) & "') AND ")
            End If

            '備考2
            If .Bikou2 <> "" Then
                strSQL.AppendLine(" LOWER(TK.BIKOU2) = LOWER(N'" & Com06_ForSql(.Bikou2, False) & "') AND ")
            End If

            '備考3
            If .Bikou3 <> "" Then
                strSQL.AppendLine(" LOWER(TK.BIKOU3) = LOWER(N'" & Com06_ForSql(.Bikou3, False) & "') AND ")
            End If

            ' SiyoKbn has three cases. All adds no condition, SiyoOnTeisi expands to SIYO_KBN 1 or
            ' 2 in one parenthesised OR, and any other value is compared as its number.
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                If .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOnTeisi Then
                    strSQL.AppendLine(" (TK.SIYO_KBN = 1 OR TK.SIYO_KBN = 2) AND ")
                Else
                    strSQL.AppendLine(" TK.SIYO_KBN = " & .SiyoKbn & " AND ")
                End If
            End If

            '請求締日
            If .SeiqSimYmd <> "" Then
                strSQL.AppendLine(" TK.SEIQ_SIM_YMD = '" & FncSqlStr(.SeiqSimYmd) & "' AND ")
            End If

            ' SeiqFl arrives as text and is written unquoted after FncSqlNum has checked it.
            If .SeiqFl <> "" Then
                strSQL.AppendLine(" TK.SEIQ_FL = " & FncSqlNum(.SeiqFl) & " AND ")
            End If

            '登録日
            If .TrkDate1 <> "" Then
                ' Registration and update dates form inclusive ranges compared as strings, so a
                ' bound must be written in the same format as the stored column for the ordering
                ' to hold.
                strSQL.AppendLine(" TK.TRK_YMD >= '" & FncSqlStr(.TrkDate1) & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                strSQL.AppendLine(" TK.TRK_YMD <= '" & FncSqlStr(.TrkDate2) & "' AND ")
            End If

            '更新日
            If .MntDate1 <> "" Then
                strSQL.AppendLine(" TK.MNT_YMD >= '" & FncSqlStr(.MntDate1) & "' AND ")
            End If
            If .MntDate2 <> "" Then
                strSQL.AppendLine(" TK.MNT_YMD <= '" & FncSqlStr(.MntDate2) & "' AND ")
            End If

            '担当者
            If .Inpman <> "" Then
                strSQL.AppendLine(" TK.INPMAN = '" & FncSqlStr(.Inpman) & "' AND ")
            End If

            '更新COUNTER
            If .Cnter <> -1 Then
                ' -1 means no filter, so an update counter of 0 can still be searched for.
                strSQL.AppendLine(" TK.CNTER = " & .Cnter & " AND ")
            End If

            '会社コード
            strSQL.AppendLine(" TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '並び順
            If .Junjo = 0 Then
                ' A Junjo of 0 sorts by code ascending, and any other value sorts descending.
                strSQL.AppendLine("ORDER BY TK.TOKSK_CD ASC ")
            Else
                strSQL.AppendLine("ORDER BY TK.TOKSK_CD DESC ")
            End If

        End With

        ' Returns the finished statement text. The method only builds the SQL and does not run it.
        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' SQL文字列値のエスケープ
    ''' </summary>
    ''' <param name="strValue">値</param>
    ''' <returns>引用符をエスケープした値</returns>
    ''' <remarks></remarks>
    Private Function FncSqlStr(ByVal strValue As String) As String
        ' Nothing is returned as an empty string, so the caller still produces a well-formed
        ' literal ('').
        If strValue Is Nothing Then
            Return ""
        End If
        ' Each single quote is doubled so that the value stays inside its quoted SQL literal; for
        ' example, ab'c becomes ab''c.
        Return strValue.Replace("'", "''")
    End Function

    ''' <summary>
    ''' SQL数値の検証
    ''' </summary>
    ''' <param name="strValue">値</param>
    ''' <returns>数値ならその値、それ以外はNULL</returns>
    ''' <remarks></remarks>
    Private Function FncSqlNum(ByVal strValue As String) As String
        ' Text that IsNumeric accepts is returned unchanged and written unquoted, for example "15"
        ' stays 15. Any other text becomes the SQL keyword NULL, so no non-numeric text ever
        ' reaches a numeric comparison.
        If IsNumeric(strValue) Then
            Return strValue
        End If
        Return "NULL"
    End Function
#End Region

End Class
