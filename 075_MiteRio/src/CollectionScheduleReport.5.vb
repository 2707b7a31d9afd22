' Builds the SQL text for a collection schedule report, one string per query: a customer list
' taken from the collection schedule table, scheduled collection detail per customer, prior
' balance rows up to a cutoff, and deposits in the forecast month. Each builder reads the shared
' filter object m_Joken and the company code gstrKaiCd, and passes values through SqlText before
' splicing them in. Optional filters are each written as a clause ending in AND. The required
' company-code clause comes last, so the WHERE clause never ends on a dangling AND.
' SubMakeSql_ZENJI relies on SubMakeJokenSql_ZENJI refilling the module-level buffer m_JokenSqlJI,
' and SubMakeSqlJ0 appends m_JokenSql after calling SubMakeJokenSql0, so these buffers carry state
' between calls.
Option Explicit On

Imports System.Text

Partial Module CollectionScheduleReport
    '-------------------------------------------------------------------------------
    '   収入予定明細SQL作成
    '-------------------------------------------------------------------------------
    Public Function SubMakeSqlJ0(ByRef PO_ErrMsg As String) As String

        ' Returns one row per distinct customer in the collection schedule, with its rep, business
        ' place and payment terms. DISTINCT collapses repeated schedule rows for the same billing
        ' code into a single row.
        Dim WW_Sql As New StringBuilder
        With WW_Sql

            .Length = 0

            '収入予定
            .AppendLine("SELECT DISTINCT")
            ' IsNull turns a missing business place into an empty string, so the row is kept and
            ' sorts ahead of named places in the ORDER BY on JIGYOU_CD.
            .AppendLine(" IsNUll(JIG.JIGYOU_CD,'') AS JIGYOU_CD,IsNull(JIG.JIGYOU_RM,'') AS JIGYOU_RM,TK.SEQSK_CD,TK2.TOKSK_RM, ")
            .AppendLine(" TK2.EIG_TNT_CD,TN.TAN_RM,TK2.SIME_YMD1,TK2.KAISYU_CD1,TK2.TEGATA_SITE ")
            .AppendLine("FROM ")
            .AppendLine(" R13_KAISYU_YOTEI AS TK")

            ' TK2 is left-joined, but the closing condition compares TK2.KAISYA_CD. A NULL there
            ' is unknown, so schedule rows with no matching customer record are dropped in the
            ' end.
            .AppendLine(" LEFT JOIN M32_TOKSK AS TK2 ON TK.SEQSK_CD = TK2.TOKSK_CD ")
            .AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            .AppendLine(" TN.TAN_CD = TK2.EIG_TNT_CD AND TN.KAISYA_CD = TK2.KAISYA_CD ")
            .AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
            .AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")
            .AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
            .AppendLine(" JIG.JIGYOU_CD = TK2.JIGYOU_CD AND JIG.KAISYA_CD =  TK2.KAISYA_CD ")
            .AppendLine("WHERE ")
            '条件文作成
            Call SubMakeJokenSql0(PO_ErrMsg)
            .Append(m_JokenSql)
            '上で確保できなかった条件をセット
            .AppendLine(" TK2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

            .AppendLine(" ORDER BY TK2.EIG_TNT_CD, JIGYOU_CD, TK.SEQSK_CD ")

        End With

        SubMakeSqlJ0 = WW_Sql.ToString

    End Function
    ''' <summary>
    ''' Builds scheduled collection totals per customer, starting from the customer master
    ''' M32_TOKSK. Every customer that passes the filters appears, even one with no schedule rows;
    ''' such customers get zero totals through ISNULL.
    ''' </summary>
    Public Function SubMakeSqlJI(ByRef PO_ErrMsg As String) As String
        Dim WW_Sql As New StringBuilder

        With WW_Sql
            .Length = 0
            .AppendLine("SELECT ")
            ' Only ReportKind.Jisseki adds the grouping and name columns. For any other Kind, the
            ' SELECT list starts at SEIQ_ZAN and no GROUP BY or ORDER BY is written.
            Select Case m_Joken.Kind
                '実績なら
                Case ReportKind.Jisseki
                    .AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                    .AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                    .AppendLine(" ISNULL(BK.BUKA_CD, '') AS BUKA_CD, ")
                    .AppendLine(" ISNULL(BK.BUKA_RM, '') AS BUKA_RM, ")
                    .AppendLine(" TK.JIGYOU_CD AS JIGYOU_CD, ")
                    .AppendLine(" ISNULL(JIG.JIGYOU_RM, '') AS JIGYOU_RM, ")
                    .AppendLine(" ISNULL(YOT.KAISYU_SYU_FL, " & 0 & ") AS KAISYU_SYU_FL, ")
                    .AppendLine(" ISNULL(YOT.KAISYU_YMD, '') AS KAISYU_YMD1, ")
                    .AppendLine(" TK.TOKSK_CD AS SEQSK_CD, ")
                    .AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                    .AppendLine(" '' AS KAISYU_YMD2, ")
            End Select
            ' KAISYU_SYU_FL is in the GROUP BY, so each result row holds a single flag value and
            ' at most one of FURIKOMI, GENKIN, TEGATA and SONOTA is non-zero. For example, flag 2
            ' rows with SEIQ_ZAN 300 and 200 give SEIQ_ZAN 500 and GENKIN 500, with the other
            ' three at 0.
            .AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ")
            ' KIN, TOTALKIN, DEN_YMD and SIME1 are constant values in this query, not read from
            ' any table.
            .AppendLine(" 0 AS KIN, ")
            .AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,")
            .AppendLine(" '' AS TOTALKIN, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 1 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 2 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 3 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ")
            ' Any flag below 1 or above 3 counts as SONOTA. A NULL flag, from a customer without
            ' schedule rows, fails both tests and adds 0.
            .AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & 1 & " THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > " & 3 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ")
            .AppendLine(" '' AS DEN_YMD, ")
            .AppendLine(" '' AS SIME1, ")
            .AppendLine(" YOT.SIME_YMD AS SIME_YMD, ")

            .AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ")

            .AppendLine("FROM ")
            .AppendLine(" M32_TOKSK AS TK ")
            .AppendLine(" LEFT JOIN R13_KAISYU_YOTEI AS YOT ON ")
            ' The month range sits in the ON clause rather than WHERE, so it limits which schedule
            ' rows join without removing customers. With ForecastMonth "202404" the bounds are
            ' '20240401' and '20240499', a string range covering every KAISYU_YMD with that prefix
            ' and a suffix from 01 to 99.
            If Not m_Joken.ForecastMonth = "" Then
                .AppendLine(" YOT.KAISYU_YMD >= '" & SqlText(m_Joken.ForecastMonth) & "01' AND ")
                .AppendLine(" YOT.KAISYU_YMD <= '" & SqlText(m_Joken.ForecastMonth) & "99' AND")
            End If
            .AppendLine(" YOT.SEQSK_CD = TK.TOKSK_CD AND YOT.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

            .AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            .AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
            .AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
            .AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
            .AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
            .AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
            ' GAI totals KAISYU_KIN per billing code for rows whose KAISYU_YMD is after the
            ' month's upper bound while SIME_YMD is before its lower bound. Unlike the range
            ' above, it is built even when ForecastMonth is empty, and then the bounds become '99'
            ' and '01'.
            .AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN")
            .AppendLine(" FROM R13_KAISYU_YOTEI")
            .AppendLine(" WHERE KAISYU_YMD > '" & SqlText(m_Joken.ForecastMonth) & "99' AND ")
            .AppendLine(" SIME_YMD < '" & SqlText(m_Joken.ForecastMonth) & "01' AND ")
            .AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
            .AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = TK.TOKSK_CD")
            .AppendLine("WHERE ")
            ' Each optional filter ends in AND. The company condition written after this block
            ' closes the WHERE clause whether or not any filter was added.
            With m_Joken
                '条件＝事業所
                If Not .BusinessCode = "" Then
                    WW_Sql.AppendLine("  TK.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND ")
                End If
                '条件＝部課
                If Not .BukaCd = "" Then
                    WW_Sql.AppendLine("  BK.BUKA_CD = '" & SqlText(.BukaCd) & "' AND ")
                End If
                '条件＝担当者
                If Not .TanCd = "" Then
                    WW_Sql.AppendLine(" TK.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
                End If
                '条件＝入金G区分
                If Not .NyukinGrpKbn = "" Then
                    WW_Sql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
                End If
                '条件＝請求先CD(FromTo)
                If Not .SlipCodeFrom = "" Then
                    ' These two use Append rather than AppendLine. The leading space on each
                    ' clause keeps the tokens apart when they share one line.
                    WW_Sql.Append(" TK.TOKSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
                End If
                If Not .SlipCodeTo = "" Then
                    WW_Sql.Append(" TK.TOKSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
                End If
            End With

            .AppendLine(" TK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

            Select Case m_Joken.Kind
                '実績なら
                Case ReportKind.Jisseki
                    ' Grouping by KAISYU_YMD, SIME_YMD and KAISYU_SYU_FL as well as the customer
                    ' gives one row per customer, collection date, closing date and collection
                    ' type. Rows are ordered by collection date within each customer.
                    .AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,")
                    .AppendLine(" BK.BUKA_CD,BK.BUKA_RM,TK.JIGYOU_CD,JIG.JIGYOU_RM")
                    .AppendLine("ORDER BY TK.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,  TK.TOKSK_CD,YOT.KAISYU_YMD ")
            End Select
        End With

        SubMakeSqlJI = WW_Sql.ToString

    End Function
    '------------------------------------------------------------------------------------
    '   前回残高、相殺、返品値引、事務調整（税込）SQL作成
    '------------------------------------------------------------------------------------
    Public Function SubMakeSql_ZENJI(ByRef PO_ErrMsg As String) As String

        ' Collects schedule rows closed up to m_Joken.ZenYoteiMatu for the prior balance section.
        ' The INNER JOIN to M32_TOKSK on code and company keeps only billing codes found in the
        ' customer master, unlike SubMakeSqlJI, which also lists customers without schedule rows.
        Dim WW_Sql As New StringBuilder

        With WW_Sql

            .Length = 0
            .AppendLine("SELECT ")
            Select Case m_Joken.Kind
                '実績なら
                Case ReportKind.Jisseki
                    .AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                    .AppendLine(" TN.TAN_RM AS GRP_RM, ")
                    .AppendLine(" BK.BUKA_CD AS BUKA_CD, ")
                    .AppendLine(" BK.BUKA_RM AS BUKA_RM, ")
                    .AppendLine(" JIG.JIGYOU_CD AS JIGYOU_CD, ")
                    .AppendLine(" JIG.JIGYOU_RM AS JIGYOU_RM, ")
                    .AppendLine(" YOT.KAISYU_SYU_FL AS KAISYU_SYU_FL, ")
                    .AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                    .AppendLine(" YOT.SEQSK_CD, ")
                    .AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                    .AppendLine(" '' AS KAISYU_YMD2, ")
            End Select
            .AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ")
            .AppendLine(" 0 AS KIN, ")
            .AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,")
            .AppendLine(" '' AS TOTALKIN, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 1 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 2 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ")
            .AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 3 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ")
            .AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & 1 & " THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > " & 3 & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ")
            .AppendLine(" '' AS DEN_YMD, ")
            .AppendLine(" '' AS SIME1, ")
            .AppendLine(" YOT.SIME_YMD AS SIME_YMD, ")

            .AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ")

            .AppendLine("FROM ")
            .AppendLine(" R13_KAISYU_YOTEI AS YOT ")
            .AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            .AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = YOT.KAISYA_CD ")

            .AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            .AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")
            .AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
            .AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")
            .AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
            .AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD =  TK.KAISYA_CD ")
            .AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN")
            .AppendLine(" FROM R13_KAISYU_YOTEI")
            .AppendLine(" WHERE KAISYU_YMD > '" & SqlText(m_Joken.ForecastMonth) & "99' AND ")
            .AppendLine(" SIME_YMD < '" & SqlText(m_Joken.ForecastMonth) & "01' AND ")
            .AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "'  ")
            .AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = YOT.SEQSK_CD")

            .AppendLine("WHERE ")
            '条件文作成
            Call SubMakeJokenSql_ZENJI(PO_ErrMsg)
            .Append(m_JokenSqlJI)
            '上で確保できなかった条件をセット
            .AppendLine(" YOT.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

            Select Case m_Joken.Kind
                '実績なら
                Case ReportKind.Jisseki
                    .AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,")
                    .AppendLine(" BK.BUKA_CD,BK.BUKA_RM,JIG.JIGYOU_CD,JIG.JIGYOU_RM")
                    ' SIME_YMD DESC puts each customer's most recent closing date first.
                    .AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,  YOT.SEQSK_CD ,YOT.SIME_YMD DESC ")
            End Select
        End With

        SubMakeSql_ZENJI = WW_Sql.ToString

    End Function
    ''' <summary>
    ''' Fills m_JokenSqlJI with the optional filter clauses for SubMakeSql_ZENJI, each ending in
    ''' AND. It returns 0 once the clauses are written, and PO_ErrMsg is not set here.
    ''' </summary>
    Public Function SubMakeJokenSql_ZENJI(ByRef PO_ErrMsg As String) As Integer

        ' The buffer is module-level, so it is emptied first. Otherwise each call would append to
        ' the filters left from the previous report run.
        m_JokenSqlJI.Length = 0


        SubMakeJokenSql_ZENJI = -255


        With m_Joken

            ' The SIME_YMD cutoff is added only when a forecast month is set, but its value comes
            ' from ZenYoteiMatu, not from ForecastMonth.
            If Not .ForecastMonth = "" Then
                m_JokenSqlJI.AppendLine(" YOT.SIME_YMD <= '" & m_Joken.ZenYoteiMatu & "' AND")
            End If

            '事業所CD
            If Not .BusinessCode = "" Then
                ' Business place is matched on the joined JIG table here, while SubMakeSqlJI
                ' matches TK.JIGYOU_CD. Because JIG is left-joined, a customer whose business
                ' place is missing from M20_JIGYOUSYO is dropped when this filter is set.
                m_JokenSqlJI.AppendLine(" JIG.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND")
            End If
            '部課
            If Not .BukaCd = "" Then
                m_JokenSqlJI.AppendLine(" BK.BUKA_CD = '" & SqlText(.BukaCd) & "' AND")

            End If
            '担当者CD
            If Not .TanCd = "" Then
                m_JokenSqlJI.AppendLine(" TK.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
            End If
            '入金G区分
            If Not .NyukinGrpKbn = "" Then
                m_JokenSqlJI.AppendLine(" TK.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
            End If
            '請求先CD(FromTo)
            If Not .SlipCodeFrom = "" Then
                m_JokenSqlJI.Append(" YOT.SEQSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
            End If
            If Not .SlipCodeTo = "" Then
                m_JokenSqlJI.Append(" YOT.SEQSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
            End If
        End With
        SubMakeJokenSql_ZENJI = 0

    End Function
    '-------------------------------------------------------------------------------
    '   入金SQL作成
    '-------------------------------------------------------------------------------
    Public Function SubMakeSqlNYU(ByRef PO_ErrMsg As String) As String

        ' Totals deposits per business place, section, rep, billing code and slip date within the
        ' forecast month. Each total is split by DENKU_CD into the GENKIN, KOGITTE, FURI and
        ' TEGATA columns.
        Dim WW_Sql As New StringBuilder

        With WW_Sql

            .Length = 0
            .AppendLine("SELECT  ")
            .AppendLine("JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM, ")
            .AppendLine("NYH.SEQSK_CD,TK.TOKSK_RM,DEN_YMD, ")
            .AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '612' THEN NYB.KIN ELSE 0 END),0) AS GENKIN,  ")
            .AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '613' THEN NYB.KIN ELSE 0 END),0) AS KOGITTE,  ")
            .AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '610' THEN NYB.KIN ELSE 0 END),0) AS FURI,  ")
            .AppendLine("ISNULL(SUM( CASE NYB.DENKU_CD WHEN '614' THEN NYB.KIN ELSE 0 END),0) AS TEGATA,  ")
            ' SONOTA is the total minus the four named codes, so any other DENKU_CD lands there.
            ' For example, body rows of 612 for 1000, 610 for 500 and 699 for 200 give GENKIN
            ' 1000, FURI 500, SONOTA 200 and KIN 1700.
            .AppendLine("ISNULL(ISNULL(SUM( NYB.KIN),0) ")
            .AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '612' THEN NYB.KIN ELSE 0 END),0) ")
            .AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '613' THEN NYB.KIN ELSE 0 END),0) ")
            .AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '610' THEN NYB.KIN ELSE 0 END),0) ")
            .AppendLine("-ISNULL(SUM( CASE NYB.DENKU_CD WHEN '614' THEN NYB.KIN ELSE 0 END),0),0) AS SONOTA, ")
            .AppendLine("ISNULL(SUM(NYB.KIN),0) AS KIN ")
            .AppendLine("FROM D71_NYUKN_HD AS NYH ")
            ' The body table is left-joined, so a header without body rows still yields a row,
            ' with all amounts 0 through ISNULL.
            .AppendLine("LEFT JOIN D72_NYUKN_BD AS NYB ON ")
            .AppendLine("NYB.DATA_NO = NYH.DATA_NO ")

            .AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            .AppendLine("TK.TOKSK_CD = NYH.SEQSK_CD AND TK.KAISYA_CD = NYH.KAISYA_CD ")

            .AppendLine("LEFT JOIN M29_TANTO AS TN ON ")
            .AppendLine("TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")
            .AppendLine("LEFT JOIN M28_BUKA AS BK ON ")
            .AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")
            ' JIG is an INNER JOIN, so deposits whose customer has no matching business place
            ' record are left out.
            .AppendLine("INNER JOIN M20_JIGYOUSYO AS JIG ON ")
            .AppendLine("JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD =  TK.KAISYA_CD ")

            .AppendLine("WHERE ")

            With m_Joken
                '条件＝事業所
                If Not .BusinessCode = "" Then
                    WW_Sql.AppendLine("  JIG.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND ")
                End If
                '条件＝部課
                If Not .BukaCd = "" Then
                    ' The section filter here uses TN.BUKA_CD, the rep's own section, rather than
                    ' the joined BK row.
                    WW_Sql.AppendLine("  TN.BUKA_CD = '" & SqlText(.BukaCd) & "' AND ")
                End If
                '条件＝担当者
                If Not .TanCd = "" Then
                    WW_Sql.AppendLine(" TK.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
                End If
                '条件＝入金G区分
                If Not .NyukinGrpKbn = "" Then
                    WW_Sql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
                End If
                '条件＝請求先CD(FromTo)
                If Not .SlipCodeFrom = "" Then
                    WW_Sql.AppendLine(" NYH.SEQSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
                End If
                If Not .SlipCodeTo = "" Then
                    WW_Sql.AppendLine(" NYH.SEQSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
                End If
            End With
            ' Customers with SIME_TYPE '2' are excluded from the deposit list. The slip date range
            ' uses the same prefix plus 01 to 99 pattern and is applied even when ForecastMonth is
            ' empty, which gives bounds '01' and '99'.
            .AppendLine(" TK.SIME_TYPE <> '" & 2 & "' AND")
            .AppendLine(" NYH.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' AND")
            .AppendLine(" DEN_YMD >= '" & SqlText(m_Joken.ForecastMonth) & "01' AND  DEN_YMD <= '" & SqlText(m_Joken.ForecastMonth) & "99' ")

            ' Grouping by DEN_YMD gives one row per customer per slip date. DEN_YMD is
            ' unqualified, so it resolves to whichever joined table holds that column.
            .AppendLine("GROUP BY JIG.JIGYOU_CD,JIG.JIGYOU_RM,BK.BUKA_CD,BK.BUKA_RM,TK.EIG_TNT_CD,TN.TAN_RM,DEN_YMD,NYH.SEQSK_CD,TK.TOKSK_RM ")

            .AppendLine("ORDER BY JIG.JIGYOU_CD,BK.BUKA_CD,TK.EIG_TNT_CD,NYH.SEQSK_CD,DEN_YMD ")

        End With

        Return WW_Sql.ToString

    End Function

End Module
