' Builds the SQL text for the collection schedule report and turns a sales amount into collection
' plan rows held in a DataTable. SubMakeSql0 and SubMakeSql_ZEN each call a condition builder that
' refills the shared m_JokenSql buffer and then append that buffer straight after WHERE, so the
' builder has to run just before the append, and a later builder call replaces the earlier
' conditions. SubMakeSql writes its filters inline instead, and all three queries read the filter
' set m_Joken and the company code gstrKaiCd. InsertKaisyuYoteiDataToDB splits an amount by a
' collection master record into up to two plan rows and hands each one to Update_R13_KAISYU_YOTEI,
' optionally inside a transaction on _commonHelper. Each filter value and the company code pass
' through SqlText before they are placed between quotes.
Imports System.Text

Imports MiteRio.FK01

Partial Module CollectionScheduleReport

    '--------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------
    'SQL文字列リテラル用のエスケープ
    Private Function SqlText(ByVal value As String) As String
        ' A Nothing value yields an empty string, so an unset value still produces a well-formed
        ' empty literal ''.
        If value Is Nothing Then Return ""
        ' Doubling each single quote keeps it inside the literal: a'b becomes a''b, and no other
        ' character is changed.
        Return value.Replace("'", "''")
    End Function

    '--------------------------------------------------------------------------------
    'Sql関数
    Public Function SubMakeSql0(ByRef PO_ErrMsg As String) As String

        Dim strSql As StringBuilder
        strSql = New StringBuilder
        strSql.Length = 0

        ' Every selected column comes from a master table or is the customer code, so DISTINCT
        ' leaves one row per SEQSK_CD found in R13_KAISYU_YOTEI, provided its master joins match a
        ' single row.
        strSql.AppendLine("SELECT DISTINCT")

        strSql.AppendLine(" IsNUll(JIG.JIGYOU_CD,'') AS JIGYOU_CD,IsNull(JIG.JIGYOU_RM,'') AS JIGYOU_RM,TK.SEQSK_CD,TK2.TOKSK_RM, ")
        strSql.AppendLine(" TK2.EIG_TNT_CD,TN.TAN_RM,TK2.SIME_YMD1,TK2.KAISYU_CD1, ")
        strSql.AppendLine(" TK2.TEGATA_SITE")

        strSql.AppendLine("FROM ")
        strSql.AppendLine(" R13_KAISYU_YOTEI AS TK ")
        ' Although the masters are left-joined, the closing WHERE test on TK2.KAISYA_CD and the
        ' SIME_TYPE test both fail on nulls, so schedule rows without a matching M32_TOKSK row are
        ' dropped; only JIG may still be missing, which IsNull covers.
        strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK2 ON TK.SEQSK_CD = TK2.TOKSK_CD ")
        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine(" TN.TAN_CD = TK2.EIG_TNT_CD AND TN.KAISYA_CD = TK2.KAISYA_CD ")
        strSql.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
        strSql.AppendLine("  BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TK2.KAISYA_CD ")
        strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
        strSql.AppendLine(" JIG.JIGYOU_CD = TK2.JIGYOU_CD AND JIG.KAISYA_CD =  TK2.KAISYA_CD ")

        strSql.AppendLine("WHERE ")

        'WHERE句
        SubMakeJokenSql0(PO_ErrMsg)
        ' SubMakeJokenSql0 always writes at least the SIME_TYPE test, and every condition it
        ' writes ends in AND, so the buffer can follow WHERE directly.
        strSql.Append(m_JokenSql)

        ' The company test has no trailing AND and closes the chain left open by the last
        ' condition in m_JokenSql.
        strSql.AppendLine(" TK2.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

        ' With SELECT DISTINCT, SQL Server accepts only selected columns in ORDER BY; the
        ' unqualified JIGYOU_CD here resolves to the IsNull alias.
        strSql.AppendLine(" ORDER BY TK2.EIG_TNT_CD, JIGYOU_CD, TK.SEQSK_CD ")

        Return strSql.ToString

    End Function

    '--------------------------------------------------------------------------------
    'Sql関数
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String

        Dim strSql As StringBuilder
        strSql = New StringBuilder
        strSql.Length = 0

        strSql.AppendLine("SELECT ")

        '帳票種類
        Select Case m_Joken.Kind
            'A：予定一覧表
            Case ReportKind.Forecast

                ' Only the Forecast kind adds these grouping and customer columns; the Jisseki
                ' branch adds nothing, so for that kind the select list starts at SEIQ_ZAN.
                ' KAISYU_SYU_FL falls back to 0 and KAISYU_YMD1 to '' when no schedule row
                ' matched.
                strSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                strSql.AppendLine(" ISNULL(TN.TAN_RM, '') AS GRP_RM, ")
                strSql.AppendLine(" TK.JIGYOU_CD AS JIGYOU_CD, ")
                strSql.AppendLine(" ISNULL(JIG.JIGYOU_RM, '') AS JIGYOU_RM, ")
                strSql.AppendLine(" ISNULL(YOT.KAISYU_SYU_FL, 0) AS KAISYU_SYU_FL, ")
                strSql.AppendLine(" ISNULL(YOT.KAISYU_YMD, '') AS KAISYU_YMD1, ")
                strSql.AppendLine(" TK.TOKSK_CD AS SEQSK_CD, ")
                strSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

                'B：実績内訳一覧表
            Case ReportKind.Jisseki

        End Select

        ' A customer with no schedule row in the period gets one null-extended row, whose SUM is
        ' null and becomes 0 through ISNULL. KIN, TOTALKIN, DEN_YMD, SIME1 and KAISYU_YMD2 are
        ' fixed placeholders that SubMakeSql_ZEN also returns, giving both result sets one column
        ' layout.
        strSql.AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ")
        strSql.AppendLine(" 0 AS KIN, ")
        strSql.AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,")
        strSql.AppendLine(" '' AS TOTALKIN, ")
        ' Each method column sums SEIQ_ZAN only for rows whose KAISYU_SYU_FL equals that enum
        ' value, embedded as an integer literal; a null flag falls to ELSE 0.
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Furikomi) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ")
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Genkin) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ")
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Tegata) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ")
        ' SONOTA adds the rows whose flag is numerically below Furikomi or above Tegata; flags
        ' inside that span are counted only through the three columns above.
        strSql.AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & CInt(genmKaisyuSyuFl.Furikomi) & " THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > " & CInt(genmKaisyuSyuFl.Tegata) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ")
        strSql.AppendLine(" '' AS DEN_YMD, ")
        strSql.AppendLine(" '' AS SIME1, ")
        strSql.AppendLine(" YOT.SIME_YMD AS SIME_YMD, ")
        strSql.AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ")

        strSql.AppendLine("FROM ")
        ' M32_TOKSK drives this query, so every customer of the company that passes the filters
        ' yields at least one row, with zero sums when it has no schedule rows.
        strSql.AppendLine(" M32_TOKSK AS TK ")

        strSql.AppendLine(" LEFT JOIN R13_KAISYU_YOTEI AS YOT ON ")
        ' The period bounds sit in the ON clause rather than in WHERE, so customers without rows
        ' in the period are kept. With ForecastYmd holding a prefix P, KAISYU_YMD matches from P01
        ' to P99 inclusive by string comparison, which also takes in a day part stored as 99.
        If m_Joken.ForecastYmd <> "" Then
            strSql.Append(" YOT.KAISYU_YMD >= '" & SqlText(m_Joken.ForecastYmd) & "01' AND ")
            strSql.Append(" YOT.KAISYU_YMD <= '" & SqlText(m_Joken.ForecastYmd) & "99' AND")
        End If
        ' This key test has no trailing AND and ends the ON clause whether or not the bounds were
        ' added; with an empty ForecastYmd every schedule row of the customer joins.
        strSql.AppendLine(" YOT.SEQSK_CD = TK.TOKSK_CD AND YOT.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")

        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        strSql.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
        strSql.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
        strSql.AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        ' GAI totals KAISYU_KIN per customer for rows closed before the period (SIME_YMD below
        ' P01) but collected after it (KAISYU_YMD above P99). Grouping by SEQSK_CD gives at most
        ' one row per customer, so the join does not multiply schedule rows. ForecastYmd is
        ' embedded even when empty, and the bounds are then the bare literals '99' and '01'.
        strSql.AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN ")
        strSql.AppendLine(" FROM R13_KAISYU_YOTEI")
        strSql.AppendLine(" WHERE KAISYU_YMD > '" & SqlText(m_Joken.ForecastYmd) & "99' AND ")
        strSql.AppendLine(" SIME_YMD < '" & SqlText(m_Joken.ForecastYmd) & "01' AND ")
        strSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        strSql.AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = TK.TOKSK_CD ")

        strSql.AppendLine("WHERE ")

        ' Each optional filter is skipped when empty and ends in AND so the next test can follow.
        ' SlipCodeFrom and SlipCodeTo are inclusive string bounds on TOKSK_CD, either of which may
        ' be left open. The BukaCd test runs against the left-joined BK, so setting it drops
        ' customers whose TN or BK row is missing.
        With m_Joken
            '事業所
            If .BusinessCode <> "" Then strSql.AppendLine(" TK.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND")
            '部門
            If .BukaCd <> "" Then strSql.AppendLine("  BK.BUKA_CD = '" & SqlText(.BukaCd) & "' AND ")
            '担当者
            If .TanCd <> "" Then strSql.AppendLine(" TK.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
            '入金グループ
            If .NyukinGrpKbn <> "" Then strSql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
            '請求先コードFrom
            If .SlipCodeFrom <> "" Then strSql.AppendLine(" TK.TOKSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
            '請求先コードTo
            If .SlipCodeTo <> "" Then strSql.AppendLine(" TK.TOKSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
        End With

        ' The company test closes the AND chain and is always present, so WHERE is never left
        ' empty.
        strSql.AppendLine(" TK.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

        '帳票毎のSQL句
        Select Case m_Joken.Kind
            'A：予定一覧表
            Case ReportKind.Forecast
                ' Every non-aggregated select column, GAI.KAISYU_KIN and the flag included, is
                ' listed here, so a customer gets one row per distinct combination of collection
                ' date, closing date and collection method.
                strSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,")
                strSql.AppendLine(" TK.JIGYOU_CD,JIG.JIGYOU_RM")

                ' Office first, then EIG_TNT_CD, collection date and customer code.
                strSql.AppendLine("ORDER BY TK.JIGYOU_CD,TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_CD ")
                'B：実績内訳一覧表
            Case ReportKind.Jisseki
        End Select

        Return strSql.ToString

    End Function

    '--------------------------------------------------------------------------------
    'Sql関数（前月予定）
    Public Function SubMakeSql_ZEN(ByRef PO_ErrMsg As String) As String

        Dim strSql As StringBuilder
        strSql = New StringBuilder
        strSql.Length = 0

        strSql.AppendLine("SELECT ")

        '帳票種類
        Select Case m_Joken.Kind
            'A：予定一覧表
            Case ReportKind.Forecast

                strSql.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                ' Unlike SubMakeSql, GRP_RM, JIGYOU_CD and JIGYOU_RM are not wrapped in ISNULL, so
                ' they come back null when the TN or JIG join finds no row.
                strSql.AppendLine(" TN.TAN_RM AS GRP_RM, ")
                strSql.AppendLine(" JIG.JIGYOU_CD AS JIGYOU_CD, ")
                strSql.AppendLine(" JIG.JIGYOU_RM AS JIGYOU_RM, ")
                strSql.AppendLine(" YOT.KAISYU_SYU_FL AS KAISYU_SYU_FL, ")
                strSql.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                strSql.AppendLine(" YOT.SEQSK_CD, ")
                strSql.AppendLine(" TK.TOKSK_RM AS SEQSK_RM, ")
                strSql.AppendLine(" '' AS KAISYU_YMD2, ")

                'B：実績内訳一覧表
            Case ReportKind.Jisseki

        End Select

        strSql.AppendLine(" ISNULL(SUM(YOT.SEIQ_ZAN),0) AS SEIQ_ZAN, ")
        strSql.AppendLine(" 0 AS KIN, ")
        strSql.AppendLine(" ISNULL(GAI.KAISYU_KIN,0) AS KAISYU_GAI,")
        strSql.AppendLine(" '' AS TOTALKIN, ")
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Furikomi) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS FURIKOMI, ")
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Genkin) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS GENKIN, ")
        strSql.AppendLine(" ISNULL(SUM( CASE YOT.KAISYU_SYU_FL WHEN " & CInt(genmKaisyuSyuFl.Tegata) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS TEGATA, ")
        strSql.AppendLine(" ISNULL(SUM( CASE  WHEN YOT.KAISYU_SYU_FL < " & CInt(genmKaisyuSyuFl.Furikomi) & " THEN YOT.SEIQ_ZAN WHEN YOT.KAISYU_SYU_FL > " & CInt(genmKaisyuSyuFl.Tegata) & " THEN YOT.SEIQ_ZAN ELSE 0 END),0) AS SONOTA, ")
        strSql.AppendLine(" '' AS DEN_YMD, ")
        strSql.AppendLine(" '' AS SIME1, ")
        strSql.AppendLine(" YOT.SIME_YMD AS SIME_YMD, ")
        strSql.AppendLine("TK.TEGATA_SITE AS TEGATA_SITE ")

        strSql.AppendLine("FROM ")
        strSql.AppendLine(" R13_KAISYU_YOTEI AS YOT ")

        ' The schedule table drives this query, and the inner join on code and company keeps only
        ' schedule rows with a matching customer master; customers without schedule rows do not
        ' appear.
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = YOT.KAISYA_CD ")

        strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")
        strSql.AppendLine(" LEFT JOIN M28_BUKA AS BK ON  ")
        ' BK is matched on TN's company rather than TK's; both equal the schedule row's company
        ' whenever TN matched.
        strSql.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD =  TN.KAISYA_CD ")
        strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JIG ON ")
        strSql.AppendLine(" JIG.JIGYOU_CD = TK.JIGYOU_CD AND JIG.KAISYA_CD =  TK.KAISYA_CD ")
        strSql.AppendLine(" LEFT JOIN (SELECT SEQSK_CD,SUM(KAISYU_KIN) AS KAISYU_KIN")
        strSql.AppendLine(" FROM R13_KAISYU_YOTEI")
        strSql.AppendLine(" WHERE KAISYU_YMD > '" & SqlText(m_Joken.ForecastYmd) & "99' AND ")
        strSql.AppendLine(" SIME_YMD < '" & SqlText(m_Joken.ForecastYmd) & "01' AND ")
        strSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "'")
        ' This GAI has the same filters as SubMakeSql's subquery and is joined on YOT.SEQSK_CD,
        ' which the inner join makes equal to TK.TOKSK_CD.
        strSql.AppendLine(" GROUP BY SEQSK_CD) AS GAI ON GAI.SEQSK_CD = YOT.SEQSK_CD")

        strSql.AppendLine("WHERE ")

        '前月予定リストのSql句部
        SubMakeJokenSql_ZEN(PO_ErrMsg)
        ' SubMakeJokenSql_ZEN has just refilled m_JokenSql; when every filter is blank the buffer
        ' is empty, and WHERE is followed directly by the company test.
        strSql.Append(m_JokenSql)

        ' The company test closes the AND chain and, through the inner join, limits both tables to
        ' the company in gstrKaiCd.
        strSql.AppendLine(" YOT.KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")

        '帳票毎のSQL句
        Select Case m_Joken.Kind
            'A：予定一覧表
            Case ReportKind.Forecast
                strSql.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, YOT.SEQSK_CD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD, TK.TEGATA_SITE ,GAI.KAISYU_KIN,YOT.KAISYU_SYU_FL,")
                strSql.AppendLine(" JIG.JIGYOU_CD,JIG.JIGYOU_RM")

                ' Within one customer, SIME_YMD DESC puts the latest closing date first.
                strSql.AppendLine("ORDER BY JIG.JIGYOU_CD,TK.EIG_TNT_CD,  YOT.SEQSK_CD ,YOT.SIME_YMD DESC ")

                'B：実績内訳一覧表
            Case ReportKind.Jisseki

        End Select

        Return strSql.ToString

    End Function

    '--------------------------------------------------------------------------------
    'Sql関数
    '予定一覧表
    Public Function SubMakeJokenSql0(ByRef PO_ErrMsg As String) As Integer

        'ワーク初期化
        m_JokenSql.Length = 0

        Dim strSql As StringBuilder                 'SQL文保管用
        strSql = New StringBuilder
        Dim intRtn As Integer                       '戻り値
        intRtn = -255

        ' In SubMakeSql0, TK2 is the customer master and TK the schedule table, so the code range
        ' applies to the schedule table's SEQSK_CD. Each fragment starts with a space and is
        ' appended without a line break.
        With m_Joken

            '事業所
            If .BusinessCode <> "" Then
                m_JokenSql.Append(" JIG.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND")
            End If

            '請求先担当者
            If .TanCd <> "" Then
                m_JokenSql.Append(" TK2.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
            End If
            '入金グループ
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK2.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
            End If

            '請求先コード
            '請求先コードFrom
            If .SlipCodeFrom <> "" Then
                m_JokenSql.Append(" TK.SEQSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
            End If
            '請求先コードTo
            If .SlipCodeTo <> "" Then
                m_JokenSql.Append(" TK.SEQSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
            End If

        End With

        ' This test is written unconditionally, so rows whose SIME_TYPE is 2 are always excluded,
        ' and so is any row with no M32_TOKSK match, since its SIME_TYPE is null.
        m_JokenSql.Append(" TK2.SIME_TYPE <> '" & 2 & "' AND")

        intRtn = 0

        ' The only path sets intRtn to 0 before returning, so callers always receive 0 and
        ' PO_ErrMsg is left untouched.
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    'Sql関数
    '予定一覧表
    Public Function SubMakeJokenSql_ZEN(ByRef PO_ErrMsg As String) As Integer

        'ワーク初期化
        m_JokenSql.Length = 0

        Dim strSql As StringBuilder                 'SQL文保管用
        strSql = New StringBuilder
        Dim intRtn As Integer                       '戻り値
        intRtn = -255

        ' Conditions use the YOT and TK aliases of SubMakeSql_ZEN, with the code range on
        ' YOT.SEQSK_CD; no SIME_TYPE test is added here.
        With m_Joken

            '予定期間締日
            If .ForecastYmd <> "" Then
                ' The bound is added only when ForecastYmd is set, but it takes its value from
                ' ZenYoteiMatu; the comparison is an inclusive string test.
                m_JokenSql.Append(" YOT.SIME_YMD <= '" & SqlText(.ZenYoteiMatu) & "' AND")

            End If

            '事業所
            If .BusinessCode <> "" Then
                m_JokenSql.Append(" JIG.JIGYOU_CD = '" & SqlText(.BusinessCode) & "' AND")

            End If

            '請求先担当者
            If .TanCd <> "" Then
                m_JokenSql.Append(" TK.EIG_TNT_CD = '" & SqlText(.TanCd) & "' AND")
            End If
            '入金グループ
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & SqlText(.NyukinGrpKbn) & "' AND")
            End If

            '請求先コード
            '請求先コードFrom
            If .SlipCodeFrom <> "" Then
                m_JokenSql.Append(" YOT.SEQSK_CD >= '" & SqlText(.SlipCodeFrom) & "' AND")
            End If
            '請求先コードTo
            If .SlipCodeTo <> "" Then
                m_JokenSql.Append(" YOT.SEQSK_CD <= '" & SqlText(.SlipCodeTo) & "' AND")
            End If

        End With

        ' As in SubMakeJokenSql0, the result is always 0 and PO_ErrMsg is not written.
        intRtn = 0

        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '回収予定データ作成
    Public Function InsertKaisyuYoteiDataToDB(ByVal PI_KaisyaCd As String,
                                              ByVal PI_SeqskCd As String,
                                              ByVal PI_SimeYmd As String,
                                              ByVal PI_UriKin As Decimal,
                                              ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu,
                                              ByVal PI_CanCommit As Boolean,
                                              ByRef dt_KAISYU As DataTable,
                                              ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_DataNo As Integer = 0) As Integer

        ' Returns 0 on success and -255 on any failure, with PO_ErrMsg describing it; PI_DataNo
        ' defaults to 0 and is copied into every row.
        Dim intRtn As Integer                       '戻り値
        intRtn = -255
        ' Rows are collected here first and written to dt_KAISYU only after every collection date
        ' has been computed, so a date failure leaves dt_KAISYU unchanged.
        Dim Rec_KaisyuYotei As New List(Of CollectionPlanRow)
        Dim KaisyuYoteiWork As CollectionPlanRow
        Dim dblBuppinKingak As Decimal              '物品販売代金
        Dim blnBeginTrans As Boolean                'トランザクション宣言フラグ
        blnBeginTrans = False

        Try
            PO_ErrMsg = ""

            Rec_KaisyuYotei.Clear()

            '売上金額がゼロでない場合、回収予定を作成する
            If PI_UriKin <> 0 Then

                '物品販売代金
                dblBuppinKingak = PI_UriKin

                ' The work record gets the fields that all rows share; later steps set only
                ' method, amount and date before each Add.
                KaisyuYoteiWork.Initialize()
                KaisyuYoteiWork.CompanyCode = PI_KaisyaCd
                KaisyuYoteiWork.SlipCode = PI_SeqskCd       '請求先コード
                KaisyuYoteiWork.DATA_NO = PI_DataNo
                ' The stored closing date goes through Com06_DDto99, while FK01_CalcYoteiYmd below
                ' receives the unconverted PI_SimeYmd.
                KaisyuYoteiWork.SIME_YMD = Com06_DDto99(PI_SimeYmd) '請求締日[99]
                '----------------------------------------------------------
                '分割方法フラグ
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                    '----------------------------------------------------------
                    Case genmHaibunHouFl.Over               '分割方法フラグ：基準額超過

                        ' Only the part above KIJUN_KIN goes to method 2, and the rest is left for
                        ' method 1. Example: 150000 with KIJUN_KIN 100000 gives a method 2 row of
                        ' 50000 and leaves 100000; an amount not above KIJUN_KIN skips this block,
                        ' so the whole amount goes to method 1.
                        If dblBuppinKingak > PI_KaisyuMstRec.KIJUN_KIN Then
                            '回収手段コード(2)
                            KaisyuYoteiWork.CollectionKindFlag = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            '回収予定金額
                            KaisyuYoteiWork.CollectionAmount = dblBuppinKingak - PI_KaisyuMstRec.KIJUN_KIN
                            '回収予定日
                            If FK01_CalcYoteiYmd(PI_SimeYmd,
                                                 PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2,
                                                 KaisyuYoteiWork.CollectionYmd) Then

                                ' FK01_CalcYoteiYmd signals failure with a true result, and on
                                ' success the date is read back from CollectionYmd; Exit Try
                                ' leaves intRtn at -255 before any transaction or table row
                                ' exists.
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf &
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　" &
                                            "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　" &
                                            "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If

                            '[99]
                            KaisyuYoteiWork.CollectionYmd = Com06_DDto99(KaisyuYoteiWork.CollectionYmd)

                            Rec_KaisyuYotei.Add(KaisyuYoteiWork)

                            '物品販売代金
                            dblBuppinKingak = dblBuppinKingak - KaisyuYoteiWork.CollectionAmount

                        End If

                        '----------------------------------------------------------
                    Case genmHaibunHouFl.Ritu               '分割方法フラグ：分割率

                        ' Method 2 gets HAIBUN_RITU percent of the amount, rounded to 0 decimals
                        ' by COM07_RoundDecimal, and method 1 the remainder. Example: 10000 at 30
                        ' gives 3000 and leaves 7000; at 100 the whole amount moves to method 2
                        ' and no method 1 row follows. A rate of 0 or below, or any other split
                        ' flag, leaves the whole amount for method 1.
                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then '分割率 > 0

                            '回収手段コード(2)
                            KaisyuYoteiWork.CollectionKindFlag = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            '回収予定金額
                            KaisyuYoteiWork.CollectionAmount = CDec(COM07_RoundDecimal(dblBuppinKingak * PI_KaisyuMstRec.HAIBUN_RITU / 100, 0, Com07_RoundKbn.UpDown, False))
                            '回収予定日
                            If FK01_CalcYoteiYmd(PI_SimeYmd,
                                                 PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2,
                                                 KaisyuYoteiWork.CollectionYmd) Then

                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf &
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　" &
                                            "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　" &
                                            "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If

                            '[99]
                            KaisyuYoteiWork.CollectionYmd = Com06_DDto99(KaisyuYoteiWork.CollectionYmd)

                            Rec_KaisyuYotei.Add(KaisyuYoteiWork)

                            '物品販売代金
                            dblBuppinKingak = dblBuppinKingak - KaisyuYoteiWork.CollectionAmount

                        End If '分割率 > 0
                End Select 'Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                '##############################################################################################################
                If dblBuppinKingak <> 0 Then    '物品販売代金 <> 0

                    '回収手段コード
                    KaisyuYoteiWork.CollectionKindFlag = PI_KaisyuMstRec.KAISYU_SYU_FL_1
                    '回収予定金額
                    KaisyuYoteiWork.CollectionAmount = dblBuppinKingak
                    '回収予定日
                    If FK01_CalcYoteiYmd(PI_SimeYmd,
                                         PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1,
                                         KaisyuYoteiWork.CollectionYmd) Then

                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf &
                                    "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　" &
                                    "回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　" &
                                    "回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                        Exit Try
                    End If

                    '[99]
                    KaisyuYoteiWork.CollectionYmd = Com06_DDto99(KaisyuYoteiWork.CollectionYmd)

                    ' The method 1 row carries whatever the split left and uses month and day 1;
                    ' it is skipped only when exactly zero remains.
                    Rec_KaisyuYotei.Add(KaisyuYoteiWork)

                End If '物品販売代金 <> 0
                '##############################################################################################################

            End If

            'トランザクション開始
            If PI_CanCommit Then
                ' BeginTrans reports success with 0, and blnBeginTrans is set only after that, so
                ' Finally never rolls back a transaction that was not opened.
                If _commonHelper.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBeginTrans = True
            End If

            ' A zero PI_UriKin builds no rows but still opens and commits the transaction when
            ' PI_CanCommit is set, and returns 0.
            If PI_UriKin <> 0 Then    '物品販売代金 <> 0
                '回収予定データ追加
                For idx As Integer = 0 To Rec_KaisyuYotei.Count - 1
                    ' A nonzero result ends the loop and, through Finally, rolls back the open
                    ' transaction; rows that earlier iterations added to dt_KAISYU are not removed
                    ' by this method.
                    If Update_R13_KAISYU_YOTEI(Rec_KaisyuYotei(idx), dt_KAISYU, PO_ErrMsg) Then
                        Exit Try
                    End If
                Next
            End If '物品販売代金 <> 0

            'コミット
            If PI_CanCommit Then
                ' Clearing blnBeginTrans after Commit is what stops Finally from rolling back a
                ' committed transaction.
                _commonHelper.Commit()
                blnBeginTrans = False
            End If

            intRtn = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' module and method name.
            Dim objStackTrace = New StackTrace()
            Dim objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackFrame.GetMethod.Name
        Finally
            ' Any exit with the flag still set, through Exit Try or an exception, rolls back;
            ' without PI_CanCommit nothing is rolled back here.
            If PI_CanCommit Then
                If blnBeginTrans Then
                    _commonHelper.RollBack()
                    blnBeginTrans = False
                End If
            End If
        End Try

        ' Still -255 unless every step before intRtn = 0 succeeded.
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '回収予定データテーブル追加関数
    Private Function Update_R13_KAISYU_YOTEI(ByRef PI_Struct As CollectionPlanRow,
                                             ByRef dt_KAISYU As DataTable,
                                             ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer                       '戻り値
        intRtn = -255
        Try

            ' Columns are created on first use when the table has none, so callers may pass an
            ' empty DataTable; a table that already has columns must include all ten names, or the
            ' assignments below throw and -255 is returned.
            If dt_KAISYU.Columns.Count < 1 Then
                dt_KAISYU.Columns.Add("KAISYA_CD", GetType(String))
                dt_KAISYU.Columns.Add("SEQSK_CD", GetType(String))
                dt_KAISYU.Columns.Add("SIME_YMD", GetType(String))
                dt_KAISYU.Columns.Add("KAISYU_YMD", GetType(String))
                dt_KAISYU.Columns.Add("KAISYU_KIN", GetType(String))
                dt_KAISYU.Columns.Add("KAISYU_SYU_FL", GetType(String))
                dt_KAISYU.Columns.Add("FURIKOMI", GetType(String))
                dt_KAISYU.Columns.Add("GENKIN", GetType(String))
                dt_KAISYU.Columns.Add("TEGATA", GetType(String))
                dt_KAISYU.Columns.Add("SONOTA", GetType(String))
            End If

            PO_ErrMsg = ""

            ' All ten columns are String, so the amount and the flag are converted to text when
            ' assigned.
            Dim newRow As DataRow = dt_KAISYU.NewRow()
            newRow("KAISYA_CD") = PI_Struct.CompanyCode
            newRow("SEQSK_CD") = PI_Struct.SlipCode
            newRow("SIME_YMD") = PI_Struct.SIME_YMD
            newRow("KAISYU_YMD") = PI_Struct.CollectionYmd
            newRow("KAISYU_KIN") = PI_Struct.CollectionAmount
            newRow("KAISYU_SYU_FL") = PI_Struct.CollectionKindFlag
            ' The amount goes into exactly one of the four method columns and the others get "0",
            ' giving the same four columns as the report queries; any flag other than the three
            ' named methods lands in SONOTA.
            Select Case PI_Struct.CollectionKindFlag
                Case genmKaisyuSyuFl.Furikomi
                    newRow("FURIKOMI") = PI_Struct.CollectionAmount
                    newRow("GENKIN") = "0"
                    newRow("TEGATA") = "0"
                    newRow("SONOTA") = "0"
                Case genmKaisyuSyuFl.Genkin
                    newRow("FURIKOMI") = "0"
                    newRow("GENKIN") = PI_Struct.CollectionAmount
                    newRow("TEGATA") = "0"
                    newRow("SONOTA") = "0"
                Case genmKaisyuSyuFl.Tegata
                    newRow("FURIKOMI") = "0"
                    newRow("GENKIN") = "0"
                    newRow("TEGATA") = PI_Struct.CollectionAmount
                    newRow("SONOTA") = "0"
                Case Else
                    newRow("FURIKOMI") = "0"
                    newRow("GENKIN") = "0"
                    newRow("TEGATA") = "0"
                    newRow("SONOTA") = PI_Struct.CollectionAmount
            End Select
            ' The row is attached to dt_KAISYU only; nothing here writes to the database.
            dt_KAISYU.Rows.Add(newRow)

            intRtn = 0

        Catch ex As Exception

            Dim objStackTrace = New StackTrace()
            Dim objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                      & objStackFrame.GetMethod.Name
        End Try

        ' 0 once the row is added, and -255 with PO_ErrMsg set when an exception occurred.
        Return intRtn

    End Function

End Module
