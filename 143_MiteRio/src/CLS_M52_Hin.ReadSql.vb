' Builds and runs the read query for the M52_HIN item master. FncMakeSqlRead assembles a SELECT
' that left-joins name lookups and per-item detail-row counts, then filters the rows by the
' conditions held in the shared m_Joken. GetOneHin fills m_Joken for a single code, runs the SQL
' through m_Com01.ExecuteAdapter, and maps the first row into a gtypHin with SetToStruct. Because
' the WHERE clause is read from m_Joken, the conditions must be set before FncMakeSqlRead is
' called. When PI_NeedSouko is True, per-warehouse item columns and joins are added, and one item
' can then come back as several rows.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Linq

Partial Public Class CLS_M52_Hin

    'SQL作成
    '   引数：PI_NeedSouko　商品倉庫を必要とするかの指定
    '   戻値：作成したＳＱＬ
    Private Function FncMakeSqlRead(Optional PI_NeedSouko As Boolean = False) As String

        Dim strSQL As New StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        ' Each lookup name is wrapped in IsNull because every join here is outer, so a code with
        ' no matching master record gives '' instead of NULL.
        strSQL.AppendLine(" HN.* , ")

        'マスタ名称
        strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
        strSQL.AppendLine(" IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1, ")
        strSQL.AppendLine(" IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2, ")
        strSQL.AppendLine(" IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3, ")
        strSQL.AppendLine(" IsNull(HNB4.HIN_BNR_NM, '') AS HIN_BNR_NM4, ")
        strSQL.AppendLine(" IsNull(HNB5.HIN_BNR_NM, '') AS HIN_BNR_NM5, ")
        strSQL.AppendLine(" IsNull(HNB6.HIN_BNR_NM, '') AS HIN_BNR_NM6, ")
        strSQL.AppendLine(" IsNull(HNS_HTU.HIN_SYU_RM, '') AS HIN_SYU_RM_HTU, ")
        strSQL.AppendLine(" IsNull(HNS_SIR.HIN_SYU_RM, '') AS HIN_SYU_RM_SIR, ")
        strSQL.AppendLine(" IsNull(HNS_JYU.HIN_SYU_RM, '') AS HIN_SYU_RM_JYU, ")
        strSQL.AppendLine(" IsNull(HNS_URI.HIN_SYU_RM, '') AS HIN_SYU_RM_URI, ")
        strSQL.AppendLine(" IsNull(HNS_NSK.HIN_SYU_RM, '') AS HIN_SYU_RM_NSK, ")
        strSQL.AppendLine(" IsNull(HNS_PRD.HIN_SYU_RM, '') AS HIN_SYU_RM_PRD, ")
        strSQL.AppendLine(" IsNull(KZ_URI.KAZEI_RM, '') AS KAZEI_URIRM, ")
        strSQL.AppendLine(" IsNull(KZ_SIR.KAZEI_RM, '') AS KAZEI_SIRRM, ")
        ' Warehouse-item columns that share a name with an HN.* column (SOUKO_CD, TRK_YMD,
        ' MNT_YMD, INPMAN, CNTER) get a SOHN_ prefix, so the item's own values and the warehouse
        ' row's values can be read side by side. Text columns default to '' and numeric columns to
        ' 0.
        If PI_NeedSouko = True Then
            strSQL.AppendLine(" IsNull(SOHN.SOUKO_CD, '') AS SOHN_SOUKO_CD, ")
            strSQL.AppendLine(" IsNull(SO2.SOUKO_RM, '') AS SOHN_SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(SOHN.SAITEI_ZAI, 0) AS SAITEI_ZAI, ")
            strSQL.AppendLine(" IsNull(SOHN.TEKISEI_ZAI, 0) AS TEKISEI_ZAI, ")
            strSQL.AppendLine(" IsNull(SOHN.SAIDAI_ZAI, 0) AS SAIDAI_ZAI, ")
            strSQL.AppendLine(" IsNull(SOHN.ST_KAZN_YMD, '') AS ST_KAZN_YMD, ")
            strSQL.AppendLine(" IsNull(SOHN.ST_KAZN_SUR, 0) AS ST_KAZN_SUR, ")
            strSQL.AppendLine(" IsNull(SOHN.ST_KAZN_JUR, 0) AS ST_KAZN_JUR, ")
            strSQL.AppendLine(" IsNull(SOHN.ST_KAZN_KIN_NUKI, 0) AS ST_KAZN_KIN_NUKI, ")
            strSQL.AppendLine(" IsNull(SOHN.TRK_YMD, '') AS SOHN_TRK_YMD, ")
            strSQL.AppendLine(" IsNull(SOHN.MNT_YMD, '') AS SOHN_MNT_YMD, ")
            strSQL.AppendLine(" IsNull(SOHN.INPMAN, '') AS SOHN_INPMAN, ")
            strSQL.AppendLine(" IsNull(SOHN.CNTER, 0) AS SOHN_CNTER, ")
        End If
        ' DenCount adds up the five per-item detail counts from the derived tables joined below,
        ' and ISNULL turns a missing count into 0. For example, 3 sales lines plus 2 purchase
        ' lines and nothing elsewhere gives 5.
        strSQL.AppendLine(" ISNULL(D12.UB_CNT,0) + ISNULL(D32.SB_CNT,0) + ISNULL(D42.NB_CNT,0) + ISNULL(D07.JB_CNT,0) + ISNULL(D22.HB_CNT,0) AS DenCount, ")
        strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        ' This select item has no trailing comma, so it must stay last before FROM.
        strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS INPMAN_RM ")
        'テーブル
        strSQL.AppendLine("FROM ")
        ' HN is the base table. Every lookup below is a LEFT JOIN, and most also match on
        ' KAISYA_CD, so item rows are kept even when a code points to no master record.
        strSQL.AppendLine(" M52_HIN AS HN ")
        'マスタ名称用に　外部結合
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSQL.AppendLine("  JG.JIGYOU_CD = HN.JIGYOU_CD AND ")
        strSQL.AppendLine("  JG.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine("  SO.SOUKO_CD = HN.SOUKO_CD AND ")
        strSQL.AppendLine("  SO.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSQL.AppendLine("  TN.TAN_CD = HN.INPMAN AND ")
        strSQL.AppendLine("  TN.KAISYA_CD = HN.KAISYA_CD ")
        ' All six classification levels live in M51_HIN_BNR and are told apart by HIN_BNR_KBN '1'
        ' to '6'. Each alias joins that table restricted to one level, so HIN_BNR_CDn is resolved
        ' against level n only.
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB1 ON ")
        strSQL.AppendLine("  HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
        strSQL.AppendLine("  HNB1.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB2 ON ")
        strSQL.AppendLine("  HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND ")
        strSQL.AppendLine("  HNB2.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB3 ON ")
        strSQL.AppendLine("  HNB3.HIN_BNR_KBN = '3' AND HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND ")
        strSQL.AppendLine("  HNB3.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB4 ON ")
        strSQL.AppendLine("  HNB4.HIN_BNR_KBN = '4' AND HNB4.HIN_BNR_CD = HN.HIN_BNR_CD4 AND ")
        strSQL.AppendLine("  HNB4.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB5 ON ")
        strSQL.AppendLine("  HNB5.HIN_BNR_KBN = '5' AND HNB5.HIN_BNR_CD = HN.HIN_BNR_CD5 AND ")
        strSQL.AppendLine("  HNB5.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB6 ON ")
        strSQL.AppendLine("  HNB6.HIN_BNR_KBN = '6' AND HNB6.HIN_BNR_CD = HN.HIN_BNR_CD6 AND ")
        strSQL.AppendLine("  HNB6.KAISYA_CD = HN.KAISYA_CD ")
        ' M62_HIN_SYU is joined six times under different aliases, so each of the six type codes
        ' (HTU, SIR, JYU, URI, NSK, PRD) gets its own name column.
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_HTU ON ")
        strSQL.AppendLine("  HNS_HTU.HIN_SYU_CD = HN.HIN_SYU_CD_HTU AND ")
        strSQL.AppendLine("  HNS_HTU.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_SIR ON ")
        strSQL.AppendLine("  HNS_SIR.HIN_SYU_CD = HN.HIN_SYU_CD_SIR AND ")
        strSQL.AppendLine("  HNS_SIR.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_JYU ON ")
        strSQL.AppendLine("  HNS_JYU.HIN_SYU_CD = HN.HIN_SYU_CD_JYU AND ")
        strSQL.AppendLine("  HNS_JYU.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_URI ON ")
        strSQL.AppendLine("  HNS_URI.HIN_SYU_CD = HN.HIN_SYU_CD_URI AND ")
        strSQL.AppendLine("  HNS_URI.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_NSK ON ")
        strSQL.AppendLine("  HNS_NSK.HIN_SYU_CD = HN.HIN_SYU_CD_NSK AND ")
        strSQL.AppendLine("  HNS_NSK.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS_PRD ON ")
        strSQL.AppendLine("  HNS_PRD.HIN_SYU_CD = HN.HIN_SYU_CD_PRD AND ")
        strSQL.AppendLine("  HNS_PRD.KAISYA_CD = HN.KAISYA_CD ")
        ' The two tax lookups match on the KAZEI code alone, with no company condition.
        strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ_URI ON ")
        strSQL.AppendLine("  KZ_URI.KAZEI = HN.KAZEI_URICD ")
        strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ_SIR ON ")
        strSQL.AppendLine("  KZ_SIR.KAZEI = HN.KAZEI_SIRCD ")
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine("  TK.TOKSK_CD = HN.TOKSK_CD AND ")
        strSQL.AppendLine("  TK.KAISYA_CD = HN.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        strSQL.AppendLine("  SK.SIRSK_CD = HN.SIRSK_CD AND ")
        strSQL.AppendLine("  SK.KAISYA_CD = HN.KAISYA_CD ")
        ' SOHN is left-joined, but SO2 is inner-joined on SOHN.SOUKO_CD. An item with no
        ' warehouse-item row has a NULL code there and is dropped, so in this mode only items with
        ' a warehouse row whose warehouse exists in M50_SOUKO come back, once per such warehouse.
        If PI_NeedSouko = True Then
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS SOHN ON ")
            strSQL.AppendLine("  SOHN.HIN_CD = HN.HIN_CD AND ")
            strSQL.AppendLine("  SOHN.KAISYA_CD = HN.KAISYA_CD ")
            strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO2 ON ")
            strSQL.AppendLine("  SO2.SOUKO_CD = SOHN.SOUKO_CD AND ")
            strSQL.AppendLine("  SO2.KAISYA_CD = SOHN.KAISYA_CD ")
        End If

        'データ件数取得用
        strSQL.AppendLine(" LEFT JOIN ")
        ' Each derived table counts one detail table's rows per HIN_CD for the current company.
        ' Grouping leaves at most one row per item, so joining it never multiplies the item rows.
        strSQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS UB_CNT FROM D12_URI_BD WHERE KAISYA_CD='" & FK01.gstrKaiCd & "' GROUP BY HIN_CD) AS D12 ON ")
        strSQL.AppendLine("  D12.HIN_CD = HN.HIN_CD ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS SB_CNT FROM D32_SIR_BD WHERE KAISYA_CD='" & FK01.gstrKaiCd & "' GROUP BY HIN_CD) AS D32 ON ")
        strSQL.AppendLine("  D32.HIN_CD = HN.HIN_CD ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS NB_CNT FROM D42_NYUSYU_BD WHERE KAISYA_CD='" & FK01.gstrKaiCd & "' GROUP BY HIN_CD) AS D42 ON ")
        strSQL.AppendLine("  D42.HIN_CD = HN.HIN_CD ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS JB_CNT FROM D07_JYU_BD WHERE KAISYA_CD='" & FK01.gstrKaiCd & "' GROUP BY HIN_CD) AS D07 ON ")
        strSQL.AppendLine("  D07.HIN_CD = HN.HIN_CD ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("  (SELECT HIN_CD ,COUNT(HIN_CD) AS HB_CNT FROM D22_HTU_BD WHERE KAISYA_CD='" & FK01.gstrKaiCd & "' GROUP BY HIN_CD) AS D22 ON ")
        strSQL.AppendLine("  D22.HIN_CD = HN.HIN_CD ")

        With m_Joken
            ' Every optional condition ends in " AND " and the company condition is appended last
            ' without one, so the WHERE stays well-formed even when no optional filter is set. An
            ' empty string skips a text filter, and an enum value of All skips an enum filter.
            strSQL.AppendLine("WHERE ")
            If .Cd1 <> "" Then
                ' Cd1 and Cd2 are inclusive bounds compared as text, with single quotes doubled.
                ' Equal bounds, as GetOneHin sets them, select exactly that one code.
                strSQL.AppendLine(" HN.HIN_CD >= '" & Replace(.Cd1, "'", "''") & "' AND ")
            End If
            If .Cd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_CD <= '" & Replace(.Cd2, "'", "''") & "' AND ")
            End If
            If .Cd_Not <> "" Then
                strSQL.AppendLine(" HN.HIN_CD <> '" & Replace(.Cd_Not, "'", "''") & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' Cd_Like is a contains match: the value is placed between two % signs.
                strSQL.AppendLine(" HN.HIN_CD LIKE '%" & Replace(.Cd_Like, "'", "''") & "%' AND ")
            End If
            If .Km_Like <> "" Then
                ' Both sides are lowered, so the match ignores case. The N prefix sends the
                ' pattern as Unicode, and the value passes through Com06.Com06_ForSql before it is
                ' embedded.
                strSQL.AppendLine(" LOWER(HN.HIN_KM) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Km_Like, False) & "%') AND ")
            End If
            If .Nm_Like <> "" Then
                ' A name search succeeds if the text appears in either HIN_NM or HIN_NM2.
                strSQL.AppendLine(" (LOWER(HN.HIN_NM) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Nm_Like, False) & "%') OR LOWER(HN.HIN_NM2) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Nm_Like, False) & "%')) AND ")
            End If
            If .Rm_Like <> "" Then
                strSQL.AppendLine(" LOWER(HN.HIN_RM) LIKE LOWER(N'%" & Com06.Com06_ForSql(.Rm_Like, False) & "%') AND ")
            End If
            If .JigyouCd <> "" Then
                ' Items whose JIGYOU_CD is empty also pass this filter, so items tied to no office
                ' appear whichever office is searched.
                strSQL.AppendLine(" (HN.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' OR HN.JIGYOU_CD = '') AND ")
            End If
            If .SoukoCd <> "" Then
                strSQL.AppendLine(" HN.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND ")
            End If
            If .LotFl <> enmFindLotFl.All Then
                ' The enum's Integer value is compared directly with the column's stored value.
                strSQL.AppendLine(" HN.LOT_FL = " & CType(.LotFl, Integer) & " AND ")
            End If
            If .HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & Replace(.HinBnrCd1, "'", "''") & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & Replace(.HinBnrCd2, "'", "''") & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD3 = '" & Replace(.HinBnrCd3, "'", "''") & "' AND ")
            End If
            If .HinBnrCd4 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD4 = '" & Replace(.HinBnrCd4, "'", "''") & "' AND ")
            End If
            If .HinBnrCd5 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD5 = '" & Replace(.HinBnrCd5, "'", "''") & "' AND ")
            End If
            If .HinBnrCd6 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD6 = '" & Replace(.HinBnrCd6, "'", "''") & "' AND ")
            End If
            If .TukaCd <> "" Then
                strSQL.AppendLine(" HN.TUKA_CD = '" & Replace(.TukaCd, "'", "''") & "' AND ")
            End If
            If .SyokeihiFl <> enmFindSyokeihiKbn.All Then
                strSQL.AppendLine(" HN.SYOKEIHI_FL = " & CType(.SyokeihiFl, Integer) & " AND ")
            End If
            If .BugyoKariKmk <> "" Then
                strSQL.AppendLine(" HN.BUGYO_KARI_KMK = '" & Replace(.BugyoKariKmk, "'", "''") & "' AND ")
            End If
            If .BugyoKariHjo <> "" Then
                strSQL.AppendLine(" HN.BUGYO_KARI_HJO = '" & Replace(.BugyoKariHjo, "'", "''") & "' AND ")
            End If
            If .YayoiKariKmk <> "" Then
                strSQL.AppendLine(" HN.YAYOI_KARI_KMK = '" & Replace(.YayoiKariKmk, "'", "''") & "' AND ")
            End If
            If .YayoiKariHjo <> "" Then
                strSQL.AppendLine(" HN.YAYOI_KARI_HJO = '" & Replace(.YayoiKariHjo, "'", "''") & "' AND ")
            End If
            If .DaijinKariKmk <> "" Then
                strSQL.AppendLine(" HN.DAIJIN_KARI_KMK = '" & Replace(.DaijinKariKmk, "'", "''") & "' AND ")
            End If
            If .DaijinKariHjo <> "" Then
                strSQL.AppendLine(" HN.DAIJIN_KARI_HJO = '" & Replace(.DaijinKariHjo, "'", "''") & "' AND ")
            End If
            If .ZaikoYouhi <> enmFindZaikoYouhi.All Then
                strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & CType(.ZaikoYouhi, Integer) & " AND ")
            End If
            If .KakerituYouhi <> enmFindKakerituYouhi.All Then
                strSQL.AppendLine(" HN.KAKERITU_YOUHI = " & CType(.KakerituYouhi, Integer) & " AND ")
            End If
            If .HinSyuCdHtu <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_HTU = '" & Replace(.HinSyuCdHtu, "'", "''") & "' AND ")
            End If
            If .HinSyuCdSir <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_SIR = '" & Replace(.HinSyuCdSir, "'", "''") & "' AND ")
            End If
            If .HinSyuCdJyu <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_JYU = '" & Replace(.HinSyuCdJyu, "'", "''") & "' AND ")
            End If
            If .HinSyuCdUri <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_URI = '" & Replace(.HinSyuCdUri, "'", "''") & "' AND ")
            End If
            If .HinSyuCdNsk <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_NSK = '" & Replace(.HinSyuCdNsk, "'", "''") & "' AND ")
            End If
            If .HinSyuCdPrd <> "" Then
                strSQL.AppendLine(" HN.HIN_SYU_CD_PRD = '" & Replace(.HinSyuCdPrd, "'", "''") & "' AND ")
            End If
            If .HinKbn1 <> "" Then
                strSQL.AppendLine(" HN.HIN_KB1 = N'" & Com06.Com06_ForSql(.HinKbn1, False) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                strSQL.AppendLine(" HN.HIN_KB2 = N'" & Com06.Com06_ForSql(.HinKbn2, False) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                strSQL.AppendLine(" HN.HIN_KB3 = N'" & Com06.Com06_ForSql(.HinKbn3, False) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                strSQL.AppendLine(" HN.HIN_KB4 = N'" & Com06.Com06_ForSql(.HinKbn4, False) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                strSQL.AppendLine(" HN.HIN_KB5 = N'" & Com06.Com06_ForSql(.HinKbn5, False) & "' AND ")
            End If
            ' KouseiFl is a bit mask in which bit 1 selects KOUSEI_FL 0, bit 2 selects 1, and bit
            ' 4 selects 2, and the chosen values are ORed inside parentheses. For example,
            ' KouseiFl = 5 (1 + 4) appends "( HN.KOUSEI_FL = 0 OR HN.KOUSEI_FL = 2 ) AND".
            If .KouseiFl <> 0 Then
                Dim strKouseiFlSql As String = ""
                If (.KouseiFl And 1) > 0 Then
                    strKouseiFlSql = " HN.KOUSEI_FL = " & CStr(0) & " "
                End If
                If (.KouseiFl And 2) > 0 Then
                    If strKouseiFlSql <> "" Then
                        strKouseiFlSql = strKouseiFlSql & " OR "
                    End If
                    strKouseiFlSql = strKouseiFlSql & " HN.KOUSEI_FL = " & CStr(1) & " "
                End If
                If (.KouseiFl And 4) > 0 Then
                    If strKouseiFlSql <> "" Then
                        strKouseiFlSql = strKouseiFlSql & " OR "
                    End If
                    strKouseiFlSql = strKouseiFlSql & " HN.KOUSEI_FL = " & CStr(2) & " "
                End If
                strSQL.AppendLine(" (" & strKouseiFlSql & ") AND ")
            End If
            If .TanaHou <> enmFindTanaHou.All Then
                strSQL.AppendLine(" HN.TANA_HOU = " & CType(.TanaHou, Integer) & " AND ")
            End If
            If .GenkaHou <> enmFindGenkaHou.All Then
                strSQL.AppendLine(" HN.GENKA_HOU = " & CType(.GenkaHou, Integer) & " AND ")
            End If
            If .TokskCd <> "" Then
                strSQL.AppendLine(" HN.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
            End If
            If .SirskCd <> "" Then
                strSQL.AppendLine(" HN.SIRSK_CD = '" & Replace(.SirskCd, "'", "''") & "' AND ")
            End If
            If .TankaFl <> enmFindTankaFl.All Then
                ' For these three flags the integer is written inside quotes, unlike the other
                ' enum filters.
                strSQL.AppendLine(" HN.TANKA_FL = '" & CType(.TankaFl, Integer) & "' AND ")
            End If
            If .GenTankaFl <> enmFindGenTankaFl.All Then
                strSQL.AppendLine(" HN.G_TANKA_FL = '" & CType(.GenTankaFl, Integer) & "' AND ")
            End If
            If .ZaiTankaFl <> enmFindZaiTankaFl.All Then
                strSQL.AppendLine(" HN.ZAI_TANKA_FL = '" & CType(.ZaiTankaFl, Integer) & "' AND ")
            End If
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                strSQL.AppendLine(" HN.SIYO_KBN = " & CType(.SiyoKbn, Integer) & " AND ")
            End If
            If .Hindo <> "" Then
                strSQL.AppendLine(" HN.HINDO = '" & Replace(.Hindo, "'", "''") & "' AND ")
            End If

            ' TrkSouko is applied only in warehouse mode, because the SOHN alias exists only then.
            ' Otherwise it is ignored even when it is set.
            If PI_NeedSouko = True Then
                If .TrkSouko <> "" Then
                    strSQL.AppendLine(" SOHN.SOUKO_CD = '" & Replace(.TrkSouko, "'", "''") & "' AND ")
                End If
            End If
            ' Registration and maintenance dates are inclusive bounds, compared with the stored
            ' text after quote doubling.
            If .TrkDate1 <> "" Then
                strSQL.AppendLine(" HN.TRK_YMD >= '" & Replace(.TrkDate1, "'", "''") & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                strSQL.AppendLine(" HN.TRK_YMD <= '" & Replace(.TrkDate2, "'", "''") & "' AND ")
            End If
            If .MntDate1 <> "" Then
                strSQL.AppendLine(" HN.MNT_YMD >= '" & Replace(.MntDate1, "'", "''") & "' AND ")
            End If
            If .MntDate2 <> "" Then
                strSQL.AppendLine(" HN.MNT_YMD <= '" & Replace(.MntDate2, "'", "''") & "' AND ")
            End If
            If .Inpman <> "" Then
                strSQL.AppendLine(" HN.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If
            ' -1 means no counter filter. Any other value must match CNTER exactly and is written
            ' unquoted.
            If .Cnter <> -1 Then
                strSQL.AppendLine(" HN.CNTER = " & .Cnter & " AND ")
            End If
            ' The company condition is always applied and closes the WHERE, so every result
            ' belongs to FK01.gstrKaiCd.
            strSQL.AppendLine(" HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Junjo 0 sorts by item code ascending, and any other value sorts descending.
            If .Junjo = 0 Then
                strSQL.AppendLine("ORDER BY HN.HIN_CD ASC ")
            Else
                strSQL.AppendLine("ORDER BY HN.HIN_CD DESC ")
            End If
        End With
        ' This is appended after the ORDER BY written above, so in warehouse mode it becomes a
        ' second sort key that lists one item's warehouse rows by warehouse code.
        If PI_NeedSouko = True Then
            strSQL.AppendLine(",SOHN.SOUKO_CD ASC ")
        End If

        Return strSQL.ToString()
    End Function

    '----------------------------------------------------------------------------
    '   商品マスタ読込
    '   引数：PI_Cd           読み込む商品コード
    '         PO_Data         読み込んだ内容
    '         PO_ErrMsg       エラーの場合のエラーメッセージ
    '         PI_SiyoKbn      取得対象の使用区分
    '   戻値：0=OK          1件読込した  
    '         15=NOTFOUND   1件も該当データ無
    '        上記以外=NG     NG、PO_ErrMsgセット
    '----------------------------------------------------------------------------
    Public Function GetOneHin(ByVal PI_Cd As String, ByRef PO_Data As gtypHin,
                              ByRef PO_ErrMsg As String, Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        ' -255 stays the result when ExecuteAdapter fails or an exception is raised. Callers
        ' therefore see a value other than 0 or 15 and should read PO_ErrMsg.
        GetOneHin = -255
        Dim strSQL As String
        Dim ds As DataSet
        Dim da As Com01Def.Com01Err

        ds = Nothing
        Try

            PO_ErrMsg = ""
            '検索条件をセット
            m_Joken.Initialize()
            ' Setting both range bounds to PI_Cd makes the code filter an exact match. The default
            ' SiyoKbn of All adds no usage filter.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            m_Joken.SiyoKbn = PI_SiyoKbn

            '構造体初期化
            PO_Data.Initialize(False)

            ' Passing False leaves out the warehouse joins, so each matching item yields a single
            ' row.
            strSQL = ""
            '共通SQL文作成
            strSQL = FncMakeSqlRead(False)

            ds = New DataSet
            ' ExecuteAdapter fills ds. A negative result is treated as a read failure, and
            ' Com01Err.Inv is treated as no matching row, which is mapped to 15.
            da = m_Com01.ExecuteAdapter(strSQL, ds, "")

            '商品マスタ読込失敗
            If da < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                Exit Try
            End If
            'データなし
            If da = Com01Def.Com01Err.Inv Then
                GetOneHin = 15
                ds.Dispose()    'dataset解放
                ds = Nothing
                Exit Try
            End If

            ' Only the first row is mapped into PO_Data. Because the range filter uses equal
            ' bounds, that row is the requested code.
            Call SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()    'dataset解放
            ds = Nothing

            GetOneHin = 0
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message gets
            ' ex.Message followed by GetOneHin's declaring type and name, separated by blank
            ' lines.
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString & vbCrLf & frame.GetMethod().Name
        Finally
            ' This disposal covers the exception path. Earlier paths set ds to Nothing after
            ' disposing it, so it is not disposed twice here, and any error from Dispose is
            ' swallowed so it cannot replace the result or message.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()    'dataset解放
                End If
            Catch ex As Exception

            End Try

        End Try
    End Function

End Class
