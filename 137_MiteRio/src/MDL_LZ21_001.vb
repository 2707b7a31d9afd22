' Builds and runs SQL Server queries for a report with one row per product of the company in
' FK01.gstrKaiCd. Each row carries the stock on the day before the start date, the stock on the
' end date, and the sales, purchase and R31 movements inside the range, all filtered by the shared
' m_Joken conditions. GetSonekiData puts the main query together from two GetZaikoData calls and
' one GetTorihikiData call, runs it, and hands its SQL text back so GetBunrui can reuse it as a
' derived table; GetBunrui therefore needs GetSonekiData to have run first. Every builder reads
' m_Joken and FK01 at the moment the text is built, so the conditions must be set beforehand.
' SubMakeSql_Joken supplies filter fragments that each end in AND, and every caller closes them
' with a company-code test.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Module MDL_LZ21_001

#Region "画面に入力された条件"
    ''' <summary>
    ''' Conditions for one run. Every string field left as "" is skipped by SubMakeSql_Joken, so
    ''' that filter is not applied. KijunYmdFr and KijunYmdTo must hold eight-character yyyyMMdd
    ''' text before GetSonekiData runs.
    ''' </summary>
    Public Structure Joken
        Public KijunYmdFr As String
        Public KijunYmdTo As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public HinBnrCd4 As String
        Public HinBnrCd5 As String
        Public HinBnrCd6 As String
        ''' <summary>
        ''' 0 means no page-break grouping. Values 1 to 6 choose which M52.HIN_BNR_CDn level feeds
        ''' the KAIPAGE columns and the M51_kai join; any other number produces neither.
        ''' </summary>
        Public KaiPage_Hinbnr As Integer
        ''' <summary>
        ''' When True, GetSonekiData drops products whose fifteen stock and movement amounts are all
        ''' zero.
        ''' </summary>
        Public Jogai_AllZero As Boolean
        Public Hyojo_Sur As Boolean
        Public Hyojo_Jur As Boolean

        ''' <summary>
        ''' Resets every filter to "no filter": empty strings, KaiPage_Hinbnr 0 and Jogai_AllZero
        ''' False, while Hyojo_Sur and Hyojo_Jur go back to True. The dates are also emptied, so
        ''' they must be filled again before GetSonekiData, whose Substring calls throw on an empty
        ''' KijunYmdFr.
        ''' </summary>
        Public Sub Initialize()
            KijunYmdFr = ""
            KijunYmdTo = ""
            HinCdFr = ""
            HinCdTo = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""
            KaiPage_Hinbnr = 0
            Jogai_AllZero = False
            Hyojo_Sur = True
            Hyojo_Jur = True
        End Sub
    End Structure
#End Region

#Region "WHERE句定数"
    ''' <summary>
    ''' Selects which filter groups SubMakeSql_Joken emits. All (-1) covers Hin, HinKbn and HinBnr
    ''' but not Hin_M52, which only triggers when listed itself. Hin is 0, which is also the value
    ''' an unset array element holds.
    ''' </summary>
    Private Enum enmWhere
        All = -1    'すべての検索条件
        Hin = 0     '品コード
        Hin_M52     '商品マスタ用商品コード検索
        HinKbn      '品区分
        HinBnr      '品分類
    End Enum
#End Region

#Region "損益データの取得"
    ''' <summary>
    ''' 損益データの取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PI_GroupSQL"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSonekiData(ByRef PO_ds As DataSet, ByRef PI_GroupSQL As String, ByRef PO_ErrMsg As String) As Integer
        ' Runs the main query into PO_ds. It returns 0 on success and -255 on a failed fetch or
        ' any exception, with the reason left in PO_ErrMsg; PI_GroupSQL receives the SQL text only
        ' on success.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer = -255
        Dim strZenTuki As String = ""
        Dim dtmKijun As Date
        Dim SetWhere() As enmWhere

        ' These groups emit M52.* conditions. They are valid in the outer WHERE because the
        ' wrapped query below is itself aliased M52 and exposes HIN_CD, HIN_KBN1-5 and
        ' HIN_BNR_CD1-6.
        SetWhere = New enmWhere() {enmWhere.Hin_M52, enmWhere.HinKbn, enmWhere.HinBnr}

        Try
            PO_ErrMsg = ""
            ' KijunYmdFr is cut at fixed positions 0-4, 4-2 and 6-2 into yyyy/MM/dd for CDate.
            ' Text shorter than eight characters, or not a real date, throws here and ends up in
            ' the Catch below with -255.
            dtmKijun = CDate(m_Joken.KijunYmdFr.Substring(0, 4) & "/" & m_Joken.KijunYmdFr.Substring(4, 2) & "/" & m_Joken.KijunYmdFr.Substring(6, 2))
            ' Stepping back one day gives the opening-stock date. A start on the first day of a
            ' month becomes the last day of the previous month, and the first of January becomes
            ' the last day of the previous December.
            dtmKijun = dtmKijun.AddDays(-1)

            strZenTuki = dtmKijun.ToString("yyyyMMdd")

            strSQL.Length = 0
            ' The whole product query is wrapped in an outer SELECT * so the WHERE below can test
            ' computed aliases such as FR_SUR and TO_ZEIOFF. A plain WHERE cannot refer to those
            ' aliases.
            strSQL.AppendLine(" SELECt * FROM( ")

            strSQL.AppendLine(" SELECT ")

            ' Adds the two page-break columns only for settings 1 to 6. For any other value, the
            ' select list starts directly with M52.KAISYA_CD, and the second Select Case adds no
            ' M51_kai join either.
            Select Case m_Joken.KaiPage_Hinbnr
                Case 1  '品区分1
                    ' ISNULL folds a NULL and an empty code together, so a product without a code
                    ' at that level, or with no matching M51_kai row for the name, is grouped
                    ' under the fixed '指定なし' label instead of a blank.
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD1,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD1,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                Case 2  '品区分2
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD2,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD2,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                Case 3  '品区分3
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD3,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD3,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                Case 4  '品区分4
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD4,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD4,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                Case 5  '品区分5
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD5,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD5,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                Case 6  '品区分6
                    strSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD6,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD6,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                    strSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
            End Select

            strSQL.AppendLine(" M52.KAISYA_CD, ")
            strSQL.AppendLine(" M52.HIN_CD, ")
            strSQL.AppendLine(" M52.HIN_RM, ")

            strSQL.AppendLine(" M52.HIN_BNR_CD1, ")
            strSQL.AppendLine(" M52.HIN_BNR_CD2, ")
            strSQL.AppendLine(" M52.HIN_BNR_CD3, ")
            strSQL.AppendLine(" M52.HIN_BNR_CD4, ")
            strSQL.AppendLine(" M52.HIN_BNR_CD5, ")
            strSQL.AppendLine(" M52.HIN_BNR_CD6, ")

            strSQL.AppendLine(" M52.HIN_KBN1, ")
            strSQL.AppendLine(" M52.HIN_KBN2, ")
            strSQL.AppendLine(" M52.HIN_KBN3, ")
            strSQL.AppendLine(" M52.HIN_KBN4, ")
            strSQL.AppendLine(" M52.HIN_KBN5, ")

            ' Turns TANA_HOU into a display label. Any value that none of the five
            ' FKDef.genmTanaHou members matches, including NULL, falls to the ELSE label.
            strSQL.AppendLine(" CASE M52.TANA_HOU WHEN " & FKDef.genmTanaHou.LastSir & " THEN '最終仕入' WHEN " & FKDef.genmTanaHou.SoukoMovingAvg & " THEN '倉庫別移動平均'  ")
            strSQL.AppendLine(" WHEN " & FKDef.genmTanaHou.MonthAvg & " THEN '月別総平均' WHEN " & FKDef.genmTanaHou.Lot & " THEN 'ﾛｯﾄ原価' WHEN " & FKDef.genmTanaHou.ZaikoTnk & " THEN '在庫単価' ELSE '標準原価' END AS TANA_HOU, ")


            ' The three LEFT JOINs leave NULLs for products with no stock or movements, and ISNULL
            ' turns them into 0. Both the displayed values and the Jogai_AllZero test rely on
            ' this.
            strSQL.AppendLine(" ISNULL(FR_ZAN.SUR,0) AS FR_SUR, ")
            strSQL.AppendLine(" ISNULL(FR_ZAN.JUR,0) AS FR_JUR, ")
            strSQL.AppendLine(" ISNULL(FR_ZAN.ZEIOFF,0) AS FR_ZEIOFF, ")

            strSQL.AppendLine(" ISNULL(TO_ZAN.SUR,0) AS TO_SUR, ")
            strSQL.AppendLine(" ISNULL(TO_ZAN.JUR,0) AS TO_JUR, ")
            strSQL.AppendLine(" ISNULL(TO_ZAN.ZEIOFF,0) AS TO_ZEIOFF, ")

            strSQL.AppendLine(" ISNULL(DEN.URI_SUR,0) AS URI_SUR, ")
            strSQL.AppendLine(" ISNULL(DEN.URI_JUR,0) AS URI_JUR, ")
            strSQL.AppendLine(" ISNULL(DEN.URI_ZEIOFF,0) AS URI_ZEIOFF, ")

            strSQL.AppendLine(" ISNULL(DEN.SIR_SUR,0) AS SIR_SUR, ")
            strSQL.AppendLine(" ISNULL(DEN.SIR_JUR,0) AS SIR_JUR, ")
            strSQL.AppendLine(" ISNULL(DEN.SIR_ZEIOFF,0) AS SIR_ZEIOFF, ")

            strSQL.AppendLine(" ISNULL(DEN.NSK_SUR,0) AS NSK_SUR, ")
            strSQL.AppendLine(" ISNULL(DEN.NSK_JUR,0) AS NSK_JUR, ")
            strSQL.AppendLine(" ISNULL(DEN.NSK_ZEIOFF,0) AS NSK_ZEIOFF ")

            ' M52_HIN drives the query, so products with no stock or transactions still appear, as
            ' long as they pass the filters in the outer WHERE.
            strSQL.AppendLine(" FROM M52_HIN AS M52 ")
            strSQL.AppendLine(" LEFT JOIN( ")
            ' Opening stock: GetZaikoData is evaluated as of strZenTuki, the day before the range
            ' starts, so movements on the start date are not counted twice.
            strSQL.AppendLine(GetZaikoData(strZenTuki))
            strSQL.AppendLine(" ) AS FR_ZAN ON FR_ZAN.HIN_CD = M52.HIN_CD AND FR_ZAN.KAISYA_CD = M52.KAISYA_CD ")

            strSQL.AppendLine(" LEFT JOIN( ")
            ' Closing stock as of KijunYmdTo. Unlike the start date, it is passed through without
            ' parsing, so it must already be in the same yyyyMMdd form that the stored dates use.
            strSQL.AppendLine(GetZaikoData(m_Joken.KijunYmdTo))
            strSQL.AppendLine(" ) AS TO_ZAN ON TO_ZAN.HIN_CD = M52.HIN_CD AND TO_ZAN.KAISYA_CD = M52.KAISYA_CD ")

            strSQL.AppendLine(" LEFT JOIN( ")
            ' Sales, purchase and R31 movement sums between KijunYmdFr and KijunYmdTo inclusive,
            ' one row per company and product.
            strSQL.AppendLine(GetTorihikiData())
            strSQL.AppendLine(" ) AS DEN ON DEN.HIN_CD = M52.HIN_CD AND DEN.KAISYA_CD = M52.KAISYA_CD ")

            ' Must stay in step with the first Select Case. The M51_kai alias used by
            ' KAIPAGE_HIN_BNR_NM only exists when this block adds the join for the same level,
            ' matched by HIN_BNR_KBN = n.
            Select Case m_Joken.KaiPage_Hinbnr
                Case 1  '品区分1
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 1 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                Case 2  '品区分2
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 2 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD2 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                Case 3  '品区分3
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 3 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD3 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                Case 4  '品区分4
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 4 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD4 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                Case 5  '品区分5
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 5 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD5 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                Case 6  '品区分6
                    strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 6 AND ")
                    strSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD6 AND ")
                    strSQL.AppendLine(" M51_kai.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            End Select

            ' Closes the derived table and reuses the alias M52. This lets the shared
            ' SubMakeSql_Joken text written against M52 columns run against the computed rows.
            strSQL.AppendLine(") AS M52 ")

            strSQL.AppendLine("WHERE  ")

            ' Each fragment ends in AND; the company-code condition appended last closes the
            ' chain. With no filters set, nothing is emitted and WHERE is followed directly by the
            ' Jogai_AllZero block or the company test.
            strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

            ' Drops products whose opening, closing, sales, purchase and R31 movement amounts are
            ' all 0. Any single non-zero value out of the fifteen keeps the row.
            If m_Joken.Jogai_AllZero = True Then
                strSQL.AppendLine("  NOT(M52.FR_SUR =0 AND M52.FR_JUR =0 AND M52.FR_ZEIOFF =0 AND ")
                strSQL.AppendLine("  M52.TO_SUR =0 AND M52.TO_JUR =0 AND M52.TO_ZEIOFF =0 AND ")
                strSQL.AppendLine("  M52.URI_SUR =0 AND M52.URI_JUR =0 AND M52.URI_ZEIOFF =0 AND ")
                strSQL.AppendLine("  M52.SIR_SUR =0 AND M52.SIR_JUR =0 AND M52.SIR_ZEIOFF =0 AND ")
                strSQL.AppendLine("  M52.NSK_SUR =0 AND M52.NSK_JUR =0 AND M52.NSK_ZEIOFF =0 ) AND ")
            End If
            ' This must stay the last condition, because every earlier fragment ends with AND and
            ' expects one more term.
            strSQL.AppendLine("M52.KAISYA_CD ='" & FK01.gstrKaiCd & "'  ")

            ' A negative result from ExecuteAdapter counts as failure. Exit Try skips the
            ' assignments below, so iRtn stays -255 and PI_GroupSQL is left unchanged.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "損益データの取得に失敗しました"
                Exit Try

            End If

            ' The exact SQL just run is returned for GetBunrui to wrap. It has no ORDER BY, which
            ' is what allows it to sit inside another query's FROM as a derived table in SQL
            ' Server.
            PI_GroupSQL = strSQL.ToString

            iRtn = 0

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message gets the module
            ' type name and the method name added after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                       & sf.GetMethod().Name

        End Try

        Return iRtn

    End Function

#End Region

#Region "改ページ用データの取得"
    ''' <summary>
    ''' 改ページ用データの取得
    ''' </summary>
    ''' <param name="PI_MainSQL"></param>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBunrui(ByVal PI_MainSQL As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Runs a DISTINCT query over GetSonekiData's SQL to list the page-break groups in order.
        ' It returns 0 on success and -255 on failure or exception, with the reason in PO_ErrMsg.
        Dim strSQL As New System.Text.StringBuilder
        Dim iRtn As Integer = -255

        '最大ロード件数
        Dim MAX_ROW_COUNT As Integer = 0

        Dim strOrderField As String = ""

        Try
            PO_ErrMsg = ""

            ' KAISYA_CD is always the first selected and sorted column; the page-break columns are
            ' appended after it.
            strOrderField = "KAISYA_CD"

            '越ページキー用（最大値に+1した値を設定）
            MAX_ROW_COUNT += 1


            ' For any setting other than 0, the main query must have produced the KAIPAGE
            ' columns. That means KaiPage_Hinbnr must be 1 to 6, or this query fails on unknown
            ' columns.
            If m_Joken.KaiPage_Hinbnr <> 0 Then
                strOrderField = strOrderField & ",KAIPAGE_HIN_BNR_CD,KAIPAGE_HIN_BNR_NM"
            End If


            strSQL.Length = 0
            ' With KaiPage_Hinbnr = 3, this reads SELECT DISTINCT
            ' KAISYA_CD,KAIPAGE_HIN_BNR_CD,KAIPAGE_HIN_BNR_NM FROM (main SQL) AS G ORDER BY the
            ' same three columns. Because the main SQL keeps a single company, this yields one row
            ' per code and name pair. With 0 it yields a single row.
            strSQL.AppendLine(" SELECT DISTINCT " & strOrderField & " FROM (")

            strSQL.AppendLine(PI_MainSQL)

            ' SQL Server requires an alias on a derived table, so G has to stay even though
            ' nothing else refers to it.
            strSQL.AppendLine(" ) AS G ")
            strSQL.AppendLine(" ORDER BY " & strOrderField)

            ' Same failure convention as GetSonekiData: a negative adapter result leaves iRtn at
            ' -255.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "改ページ用データの取得に失敗しました"
                Exit Try

            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                       & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                       & sf.GetMethod().Name

        End Try

        Return iRtn

    End Function

#End Region

#Region "在庫データの取得"
    ''' <summary>
    ''' 在庫データの取得
    ''' </summary>
    ''' <param name="PI_KijunYmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetZaikoData(ByVal PI_KijunYmd As String) As String
        ' Returns SQL text only, without running it: one row per company and product with SUR, JUR
        ' and a valued ZEIOFF for stock up to PI_KijunYmd. It is meant to be placed in parentheses
        ' as a derived table.
        Dim strSQL As New Text.StringBuilder
        Dim SetWhere() As enmWhere

        SetWhere = New enmWhere() {enmWhere.Hin_M52, enmWhere.HinKbn, enmWhere.HinBnr}

        strSQL.Length = 0
        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" Z.KAISYA_CD, ")
        strSQL.AppendLine(" Z.HIN_CD, ")
        ' Sums over every warehouse and lot row that the two branches below return for the
        ' product.
        strSQL.AppendLine(" SUM(Z.SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(Z.JUR) AS JUR, ")

        '帳簿価額算出用
        strSQL.AppendLine("  CASE M52.ZAI_TANKA_FL WHEN 'P' THEN  ")
        ' Each row's amount is rounded to whole units before summing, then chosen by ZAI_TANKA_FL
        ' and TANA_HOU. For example, with 'P' and LastSir, SUR 10 at SUR_LAST_TNK 123.45 gives
        ' ROUND(1234.5,0) = 1235.
        strSQL.AppendLine("   CASE M52.TANA_HOU  ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.LastSir & " THEN SUM(ROUND(Z.SUR * Z.SUR_LAST_TNK,0)) ")
        ' For these two methods, the amount already carried in Z.ZEIOFF is used: the R31 sum from
        ' the normal branch or the lot-priced amount from the lot branch.
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.SoukoMovingAvg & " THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.Lot & " THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.MonthAvg & " THEN SUM(ROUND(Z.SUR * Z.MONTH_AVG_SUR_TNK,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.ZaikoTnk & " THEN SUM(ROUND(Z.SUR * Z.ZAIKO_TNK_NUKI,0)) ")
        strSQL.AppendLine("   ELSE SUM(ROUND(Z.SUR * Z.HGEN_TNK_NUKI,0)) END ")
        ' Any ZAI_TANKA_FL other than 'P', NULL included, prices JUR with the JUR-side unit
        ' prices. For example, JUR 2.5 at JUR_LAST_TNK 400 gives 1000.
        strSQL.AppendLine("  ELSE ")
        strSQL.AppendLine("   CASE M52.TANA_HOU  ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.LastSir & " THEN SUM(ROUND(Z.JUR * Z.JUR_LAST_TNK,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.SoukoMovingAvg & " THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.Lot & " THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.MonthAvg & " THEN SUM(ROUND(Z.JUR * Z.MONTH_AVG_JUR_TNK,0)) ")
        strSQL.AppendLine("   WHEN " & FKDef.genmTanaHou.ZaikoTnk & " THEN SUM(ROUND(Z.JUR * Z.ZAIKO_JUR_TNK_NUKI,0)) ")
        strSQL.AppendLine("   ELSE SUM(ROUND(Z.JUR * Z.HGEN_JUR_TNK_NUKI,0)) END ")
        strSQL.AppendLine("  END AS ZEIOFF ")
        strSQL.AppendLine("  ")


        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine(" ( ")

        ' The two branches are joined with UNION ALL, which pairs columns by position. Both select
        ' lists must keep the same count and order of columns.
        strSQL.AppendLine(SubMakeSql_LotFl_Normal(PI_KijunYmd))
        strSQL.AppendLine("  ")

        strSQL.AppendLine(" UNION ALL ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine(SubMakeSql_LotFl_Lot(PI_KijunYmd))

        strSQL.AppendLine(" ) AS Z ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --商品マスタ ")
        ' M52 is joined here only to read TANA_HOU and ZAI_TANKA_FL for the valuation CASE.
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        strSQL.AppendLine(" M52.HIN_CD = Z.HIN_CD AND  ")
        strSQL.AppendLine(" M52.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(" Z.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '條件設定は上記LOT区分判定で行う
        strSQL.AppendLine(" GROUP BY  ")
        ' The M52 flags and unit-price columns are grouped as well, so the CASE can read them
        ' outside an aggregate.
        strSQL.AppendLine(" Z.KAISYA_CD, ")
        strSQL.AppendLine(" Z.HIN_CD, ")
        strSQL.AppendLine(" M52.TANA_HOU, ")
        strSQL.AppendLine(" M52.ZAI_TANKA_FL, ")
        strSQL.AppendLine(" Z.SUR_LAST_TNK, ")
        strSQL.AppendLine(" Z.MONTH_AVG_SUR_TNK, ")
        strSQL.AppendLine(" Z.ZAIKO_TNK_NUKI, ")
        strSQL.AppendLine(" Z.HGEN_TNK_NUKI, ")
        strSQL.AppendLine(" Z.JUR_LAST_TNK, ")
        strSQL.AppendLine(" Z.MONTH_AVG_JUR_TNK, ")
        strSQL.AppendLine(" Z.HGEN_TNK_NUKI, ")
        strSQL.AppendLine(" Z.HGEN_JUR_TNK_NUKI ")


        Return strSQL.ToString

    End Function

#End Region

#Region "取引データの取得"
    ''' <summary>
    ''' 取引データの取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTorihikiData() As String
        ' Returns SQL text for one row per product in M52 with the SUR, JUR and ZEIOFF sums of
        ' sales, purchases and R31 movements within KijunYmdFr to KijunYmdTo, under the same
        ' product filters as the main query.
        Dim strSQL As New Text.StringBuilder
        Dim SetWhere() As enmWhere

        SetWhere = New enmWhere() {enmWhere.Hin_M52, enmWhere.HinKbn, enmWhere.HinBnr}

        strSQL.Length = 0
        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" M52.KAISYA_CD, ")
        strSQL.AppendLine(" M52.HIN_CD, ")

        ' Each source is LEFT JOINed, so ISNULL turns a product with no rows in one source into
        ' zeros for that source only.
        strSQL.AppendLine(" ISNULL(URI.SUR,0) AS URI_SUR, ")
        strSQL.AppendLine(" ISNULL(URI.JUR,0) AS URI_JUR, ")
        strSQL.AppendLine(" ISNULL(URI.ZEIOFF,0) AS URI_ZEIOFF, ")

        strSQL.AppendLine(" ISNULL(SIR.SUR,0) AS SIR_SUR, ")
        strSQL.AppendLine(" ISNULL(SIR.JUR,0) AS SIR_JUR, ")
        strSQL.AppendLine(" ISNULL(SIR.ZEIOFF,0) AS SIR_ZEIOFF, ")

        strSQL.AppendLine(" ISNULL(NSK.SUR,0) AS NSK_SUR, ")
        strSQL.AppendLine(" ISNULL(NSK.JUR,0) AS NSK_JUR, ")
        strSQL.AppendLine(" ISNULL(NSK.ZEIOFF,0) AS NSK_ZEIOFF ")

        strSQL.AppendLine(" FROM M52_HIN AS M52 ")

        strSQL.AppendLine(" --売上データ ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" UB.HIN_CD, ")
        strSQL.AppendLine(" SUM(UB.SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(UB.JUR) AS JUR, ")
        strSQL.AppendLine(" SUM(UB.ZEIOFF) AS ZEIOFF ")

        ' Sales lines joined to their headers. The header supplies the date and KEIJO_FL tests.
        strSQL.AppendLine(" FROM D12_URI_BD AS UB ")
        strSQL.AppendLine(" INNER JOIN D11_URI_HD AS UH ON ")
        strSQL.AppendLine(" UH.DATA_NO = UB.DATA_NO AND  ")
        strSQL.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" WHERE  ")
        ' The range is inclusive on both ends and compared as text, which orders correctly only
        ' because both sides are fixed-width yyyyMMdd strings. Single quotes are doubled before
        ' embedding.
        strSQL.AppendLine(" UH.DEN_YMD >= '" & m_Joken.KijunYmdFr.Replace("'", "''") & "' AND UH.DEN_YMD <= '" & m_Joken.KijunYmdTo.Replace("'", "''") & "' AND ")

        ' Only headers whose KEIJO_FL equals genmKeijoFl.Sumi count, and only lines numbered below
        ' FK01.gunyTAX_LAST_LINE_NO.
        strSQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" UB.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")
        strSQL.AppendLine(" UB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" HIN_CD ")
        strSQL.AppendLine(" ) AS URI ON ")
        strSQL.AppendLine(" URI.HIN_CD = M52.HIN_CD ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine(" --仕入データ ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" SB.HIN_CD, ")
        strSQL.AppendLine(" SUM(SB.SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(SB.JUR) AS JUR, ")
        strSQL.AppendLine(" SUM(SB.ZEIOFF) AS ZEIOFF ")

        ' Purchases follow the same header, line-number and date rules as sales.
        strSQL.AppendLine(" FROM D32_SIR_BD AS SB ")
        strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS SH ON ")
        strSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND  ")
        strSQL.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(" SH.DEN_YMD >= '" & m_Joken.KijunYmdFr.Replace("'", "''") & "' AND SH.DEN_YMD <= '" & m_Joken.KijunYmdTo.Replace("'", "''") & "' AND ")

        strSQL.AppendLine(" SH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" SB.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")
        strSQL.AppendLine(" SB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" HIN_CD ")
        strSQL.AppendLine(" ) AS SIR ON ")
        strSQL.AppendLine(" SIR.HIN_CD = M52.HIN_CD ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine(" --生産・切断・加工 ")
        strSQL.AppendLine(" LEFT JOIN  ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" HIN_CD, ")
        strSQL.AppendLine(" SUM(SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(JUR) AS JUR, ")
        strSQL.AppendLine(" SUM(ZEIOFF) AS ZEIOFF ")

        ' R31 rows with DEN_BNR_CD '7' or 'A'. Unlike sales and purchases, these are dated by
        ' INOUT_YMD rather than DEN_YMD.
        strSQL.AppendLine(" FROM R31_SOUKO_HIN ")
        strSQL.AppendLine(" WHERE  ")

        strSQL.AppendLine(" DEN_BNR_CD IN('7','A') AND ")
        strSQL.AppendLine(" INOUT_YMD >= '" & m_Joken.KijunYmdFr.Replace("'", "''") & "' AND INOUT_YMD <= '" & m_Joken.KijunYmdTo.Replace("'", "''") & "' AND ")

        strSQL.AppendLine(" KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" HIN_CD ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" ) AS NSK ON ")
        strSQL.AppendLine(" NSK.HIN_CD = M52.HIN_CD ")

        strSQL.AppendLine(" WHERE ")

        ' The product filters are applied here as well, so the derived table already holds only
        ' the products the outer query keeps; the company test closes the AND chain.
        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

        strSQL.AppendLine(" M52.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

        Return strSQL.ToString

    End Function

#End Region

#Region "最終仕入単価ＳＱＬ作成"
    ''' <summary>
    ''' Returns SQL giving, per HIN_CD, the R31 row of the latest purchase on or before PI_KijunYmd,
    ''' together with its SIR_TNK_SUR, SIR_TNK_JUR and G_TANKA_FL. Ties are broken first by date,
    ''' then by highest DATA_NO, then by highest SIR_LINE_NO.
    ''' </summary>
    Private Function SubMakeSql_LastSirTnk(ByVal PI_KijunYmd As String) As String
        Dim strSQL As New Text.StringBuilder
        Dim SetWhere() As enmWhere

        ' ReDim leaves a single element at its default 0, which is enmWhere.Hin. Each
        ' SubMakeSql_Joken call below therefore adds only the R31.HIN_CD range.
        ReDim SetWhere(0)

        strSQL.Length = 0
        strSQL.AppendLine(" --◆◆◆最終仕入単価算出用SQL ")
        strSQL.AppendLine(" SELECT LT.*,R31.G_TANKA_FL,R31.SIR_TNK_SUR,R31.SIR_TNK_JUR FROM ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" --③最大行No ")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" R31.HIN_CD,M2.MAX_DATA_NO,MAX(R31.SIR_LINE_NO) AS MAX_LINE_NO ")
        strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" INNER JOIN ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" --②最大データNo ")
        strSQL.AppendLine(" SELECT  ")
        strSQL.AppendLine(" R31.HIN_CD,M1.MAX_DEN_YMD,MAX(R31.DATA_NO) AS MAX_DATA_NO ")
        strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" INNER JOIN  ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" --①最大仕入日 ")
        strSQL.AppendLine(" SELECT  ")
        ' Step one: the latest DEN_YMD per product among R31 rows with DENKU_CD 110 or 120 up to
        ' the base date.
        strSQL.AppendLine(" R31.HIN_CD,MAX(R31.DEN_YMD) AS MAX_DEN_YMD ")
        strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(" R31.DEN_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND ")
        strSQL.AppendLine(" R31.DENKU_CD IN('110','120') AND ")

        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

        strSQL.AppendLine(" R31.KAISYA_CD='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" R31.HIN_CD ")
        strSQL.AppendLine(" )  AS M1 ON ")
        ' Step two: among that product's rows on the latest date, the highest DATA_NO. For
        ' example, slips 15 and 22 on the same day give 22.
        strSQL.AppendLine(" R31.DENKU_CD IN('110','120') AND ")
        strSQL.AppendLine(" M1.HIN_CD=R31.HIN_CD AND ")
        strSQL.AppendLine(" M1.MAX_DEN_YMD = R31.DEN_YMD AND  ")
        strSQL.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

        strSQL.AppendLine(" R31.DEN_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" R31.HIN_CD,M1.MAX_DEN_YMD ")
        strSQL.AppendLine(" ) AS M2 ON  ")
        strSQL.AppendLine(" R31.DENKU_CD IN ('110','120') AND  ")
        strSQL.AppendLine(" M2.HIN_CD = R31.HIN_CD AND ")
        strSQL.AppendLine(" M2.MAX_DATA_NO = R31.DATA_NO AND ")
        strSQL.AppendLine(" R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

        strSQL.AppendLine(" R31.DEN_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY  ")
        strSQL.AppendLine(" R31.HIN_CD,M2.MAX_DATA_NO ")
        strSQL.AppendLine(" ) AS LT  ")
        ' The slip header is checked only at this final step. If the newest slip's KEIJO_FL is not
        ' Sumi, the product gets no row here; the caller's ISNULL then falls back to the M52 stock
        ' unit prices.
        strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
        strSQL.AppendLine(" D31.DATA_NO = LT.MAX_DATA_NO AND ")
        strSQL.AppendLine(" D31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        ' Fetches the R31 row at the chosen slip and line to read its purchase unit prices.
        strSQL.AppendLine(" INNER JOIN R31_SOUKO_HIN AS R31 ON ")
        strSQL.AppendLine(" R31.DENKU_CD IN ('110','120') AND ")
        strSQL.AppendLine(" R31.DATA_NO=LT.MAX_DATA_NO AND ")
        strSQL.AppendLine(" R31.SIR_LINE_NO=LT.MAX_LINE_NO AND ")
        strSQL.AppendLine(" R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE  ")
        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))

        strSQL.AppendLine(" D31.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND  ")
        strSQL.AppendLine(" R31.DEN_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine("  ")

        Return strSQL.ToString

    End Function
#End Region

#Region "在庫ＳＱＬ　ロット限定なし"
    ''' <summary>
    ''' 在庫ＳＱＬ　ロット限定なし
    ''' </summary>
    ''' <param name="PI_KijunYmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_LotFl_Normal(ByVal PI_KijunYmd As String) As String
        ' Returns the stock rows for products whose M52.LOT_FL is Normal: per company, warehouse
        ' and product, the summed R31 SUR, JUR and ZEIOFF plus every unit price GetZaikoData may
        ' need to value them.
        Dim strSQL As New Text.StringBuilder
        Dim strMonthSimYmd As String = ""
        Dim SetWhere() As enmWhere

        ' The first six characters left in strMonthSimYmd after FK01_CalcMonSimYmd become the M65
        ' ZAIKO_YM key. Fewer than six characters makes Substring throw, and the exception reaches
        ' GetSonekiData's Catch.
        FK01_CalcMonSimYmd(PI_KijunYmd, strMonthSimYmd)
        strMonthSimYmd = strMonthSimYmd.Substring(0, 6)

        ' All adds the R31.HIN_CD range plus the M52 HIN_KBN and HIN_BNR filters; M52 is joined
        ' below, so those columns resolve.
        SetWhere = New enmWhere() {enmWhere.All}

        strSQL.Length = 0

        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        strSQL.AppendLine(" --◆LOT区分＝通常の商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↓ ")
        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" R31.KAISYA_CD, ")
        strSQL.AppendLine(" R31.SOUKO_CD, ")
        strSQL.AppendLine(" R31.HIN_CD, ")
        ' Fixed placeholders keep this list aligned column for column with the lot branch for
        ' UNION ALL.
        strSQL.AppendLine(" '' AS LOT_NO, 0 AS LOT_RENBAN, ")
        strSQL.AppendLine(" SUM(R31.SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(R31.JUR) AS JUR, ")
        strSQL.AppendLine(" SUM(R31.ZEIOFF) AS ZEIOFF, ")
        strSQL.AppendLine(" '' AS G_TANKA_FL, ")

        strSQL.AppendLine(" ISNULL(M65.SUR_ZAIKO_TANKA,0) AS MONTH_AVG_SUR_TNK, ")
        strSQL.AppendLine(" ISNULL(M65.JUR_ZAIKO_TANKA,0) AS MONTH_AVG_JUR_TNK, ")
        strSQL.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI,0) AS HGEN_TNK_NUKI, ")
        strSQL.AppendLine(" ISNULL(M52.HGEN_JUR_TNK_NUKI,0) AS HGEN_JUR_TNK_NUKI, ")
        strSQL.AppendLine(" ISNULL(M52.ZAIKO_TNK_NUKI,0) AS ZAIKO_TNK_NUKI, ")
        strSQL.AppendLine(" ISNULL(M52.ZAIKO_JUR_TNK_NUKI,0) AS ZAIKO_JUR_TNK_NUKI, ")

        ' When no latest-purchase row exists, the M52 stock unit prices stand in for the last
        ' purchase prices.
        strSQL.AppendLine(" ISNULL(LST_TNK.SIR_TNK_SUR,M52.ZAIKO_TNK_NUKI) AS SUR_LAST_TNK, ")
        strSQL.AppendLine(" ISNULL(LST_TNK.SIR_TNK_JUR,M52.ZAIKO_JUR_TNK_NUKI) AS JUR_LAST_TNK, ")


        strSQL.AppendLine(" '' AS LOT_IN_YMD, ")
        strSQL.AppendLine(" 0 AS LOT_GENTANKA_SUR, ")
        strSQL.AppendLine(" 0 AS LOT_GENTANKA_JUR ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --在庫管理テーブル ")
        ' M65 prices are taken for the single month key computed above. A product with no M65 row
        ' for that month gets 0 through ISNULL.
        strSQL.AppendLine(" LEFT JOIN M65_HIN_ZAIKO_TNK AS M65 ON ")
        strSQL.AppendLine(" M65.ZAIKO_YM = '" & strMonthSimYmd.Replace("'", "''") & "' AND ")
        strSQL.AppendLine(" M65.HIN_CD = R31.HIN_CD AND  ")
        strSQL.AppendLine(" M65. KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --商品マスタ ")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
        strSQL.AppendLine(" M52.KAISYA_CD = R31.KAISYA_CD ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --最終仕入取得用 ")
        strSQL.AppendLine(" LEFT JOIN( ")
        ' The latest purchase price per product as of the same base date, matched by HIN_CD only.
        strSQL.AppendLine(SubMakeSql_LastSirTnk(PI_KijunYmd))
        strSQL.AppendLine(" ) AS LST_TNK ON ")
        strSQL.AppendLine(" LST_TNK.HIN_CD=R31.HIN_CD ")

        strSQL.AppendLine("  ")
        strSQL.AppendLine(" WHERE  ")
        'BTマスタ設定
        '0=伝票日付
        '1=入出庫日付
        If FK01.gunyZAIKO_KJN = 0 Then
            strSQL.AppendLine(" R31.DEN_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND R31.DEN_YMD < = '" & PI_KijunYmd.Replace("'", "''") & "' AND ")
        Else
            strSQL.AppendLine(" R31.INOUT_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND R31.INOUT_YMD < = '" & PI_KijunYmd.Replace("'", "''") & "' AND ")
        End If
        ' LOT_RENBAN = 0 here and <> 0 in the lot branch, so the two halves of the UNION ALL never
        ' count the same R31 row twice.
        strSQL.AppendLine(" R31.LOT_RENBAN =0 AND ")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
        strSQL.AppendLine(" M52.LOT_FL = " & FKDef.genmLotFl.Normal & " AND ")

        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))
        strSQL.AppendLine(" R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine("  ")
        strSQL.AppendLine(" GROUP BY  ")

        ' Grouping by warehouse gives one row per warehouse; GetZaikoData later rounds each row's
        ' amount and adds them up across warehouses.
        strSQL.AppendLine(" R31.KAISYA_CD, ")
        strSQL.AppendLine(" R31.SOUKO_CD, ")
        strSQL.AppendLine(" R31.HIN_CD, ")

        strSQL.AppendLine(" M65.SUR_ZAIKO_TANKA,M65.JUR_ZAIKO_TANKA, ")

        strSQL.AppendLine(" M52.HGEN_TNK_NUKI,M52.HGEN_JUR_TNK_NUKI, ")
        strSQL.AppendLine(" M52.ZAIKO_TNK_NUKI,M52.ZAIKO_JUR_TNK_NUKI, ")

        strSQL.AppendLine(" LST_TNK.SIR_TNK_SUR,LST_TNK.SIR_TNK_JUR ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine("  ")

        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        strSQL.AppendLine(" --◆LOT区分＝通常の商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↑ ")
        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")

        Return strSQL.ToString()

    End Function
#End Region

#Region "在庫ＳＱＬ　ロット限定あり"
    ''' <summary>
    ''' 在庫ＳＱＬ　ロット限定あり
    ''' </summary>
    ''' <param name="PI_KijunYmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_LotFl_Lot(ByVal PI_KijunYmd As String) As String
        ' Returns the stock rows for products whose M52.LOT_FL is Lot: per company, warehouse,
        ' product and lot, with ZEIOFF priced from the lot's own unit costs in R33.
        Dim strSQL As New Text.StringBuilder
        Dim SetWhere() As enmWhere

        SetWhere = New enmWhere() {enmWhere.All}

        strSQL.Length = 0

        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        strSQL.AppendLine(" --◆LOT区分＝LOTの商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↓ ")
        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")

        strSQL.AppendLine(" SELECT  ")

        strSQL.AppendLine(" R31.KAISYA_CD, ")
        strSQL.AppendLine(" R31.SOUKO_CD, ")
        strSQL.AppendLine(" R31.HIN_CD, ")
        ' Real lot keys replace the '' and 0 placeholders of the normal branch.
        strSQL.AppendLine(" R31.LOT_NO,R31.LOT_RENBAN, ")
        strSQL.AppendLine(" SUM(R31.SUR) AS SUR, ")
        strSQL.AppendLine(" SUM(R31.JUR) AS JUR, ")

        ' Each R31 row is priced on its own G_TANKA_FL: 'P' uses SUR × LOT_GENTANKA_SUR, anything
        ' else uses JUR × LOT_GENTANKA_JUR, rounded to whole units. For example, SUR 4 at 250.5
        ' gives 1002.
        strSQL.AppendLine(" SUM(CASE R31.G_TANKA_FL WHEN 'P' THEN ROUND(R31.SUR * R33.LOT_GENTANKA_SUR,0) ELSE ROUND(R31.JUR * R33.LOT_GENTANKA_JUR,0) END)  AS ZEIOFF, ")

        strSQL.AppendLine(" R31.G_TANKA_FL, ")
        ' The unit prices are all 0 here. In GetZaikoData, a lot product whose TANA_HOU is neither
        ' SoukoMovingAvg nor Lot is therefore valued at 0; only those two methods use this
        ' branch's ZEIOFF.
        strSQL.AppendLine(" 0 AS MONTH_AVG_SUR_TNK, ")
        strSQL.AppendLine(" 0 AS MONTH_AVG_JUR_TNK, ")
        strSQL.AppendLine(" 0 AS HGEN_TNK_NUKI, ")
        strSQL.AppendLine(" 0 AS HGEN_JUR_TNK_NUKI, ")
        strSQL.AppendLine(" 0 AS ZAIKO_TNK_NUKI, ")
        strSQL.AppendLine(" 0 AS ZAIKO_JUR_TNK_NUKI, ")

        strSQL.AppendLine(" 0 AS SUR_LAST_TNK, ")
        strSQL.AppendLine(" 0 AS JUR_LAST_TNK, ")

        strSQL.AppendLine(" R33.LOT_IN_YMD, ")
        strSQL.AppendLine(" R33.LOT_GENTANKA_SUR, ")
        strSQL.AppendLine(" R33.LOT_GENTANKA_JUR ")

        strSQL.AppendLine("  ")
        strSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --商品マスタ ")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
        strSQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine("  ")
        strSQL.AppendLine(" --ロット管理テーブル ")
        ' Matched on LOT_RENBAN and company. A row with no R33 match has a NULL price, so its
        ' ROUND is NULL and SUM skips it.
        strSQL.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
        strSQL.AppendLine(" R33.LOT_RENBAN = R31.LOT_RENBAN AND  ")
        strSQL.AppendLine(" R33.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine("  ")


        strSQL.AppendLine(" WHERE  ")
        'BTマスタ設定
        '0=伝票日付
        '1=入出庫日付
        If FK01.gunyZAIKO_KJN = 0 Then
            strSQL.AppendLine(" R31.DEN_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND R31.DEN_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND  ")
        Else
            strSQL.AppendLine(" R31.INOUT_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND R31.INOUT_YMD <= '" & PI_KijunYmd.Replace("'", "''") & "' AND  ")
        End If

        ' Keeps only lot-numbered rows of lot-managed products that still need stock control.
        strSQL.AppendLine(" R31.LOT_RENBAN <> 0 AND ")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND M52.LOT_FL = " & FKDef.genmLotFl.Lot & " AND ")

        strSQL.AppendLine(SubMakeSql_Joken(SetWhere))
        strSQL.AppendLine(" R31.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
        strSQL.AppendLine("  ")
        strSQL.AppendLine(" GROUP BY  ")

        ' One row per warehouse, lot and G_TANKA_FL, so rows of one lot priced on different sides
        ' stay apart.
        strSQL.AppendLine(" R31.KAISYA_CD, ")
        strSQL.AppendLine(" R31.SOUKO_CD, ")
        strSQL.AppendLine(" R31.HIN_CD, ")
        strSQL.AppendLine(" R31.LOT_NO,R31.LOT_RENBAN, ")
        strSQL.AppendLine(" R31.G_TANKA_FL, ")
        strSQL.AppendLine(" R33.LOT_IN_YMD, ")
        strSQL.AppendLine(" R33.LOT_GENTANKA_SUR, ")
        strSQL.AppendLine(" R33.LOT_GENTANKA_JUR, ")
        strSQL.AppendLine(" M52.HIN_RM ")


        strSQL.AppendLine("  ")
        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        strSQL.AppendLine(" --◆LOT区分＝LOTの商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↑ ")
        strSQL.AppendLine(" -------------------------------------------------------------------------------- ")


        Return strSQL.ToString()

    End Function

#End Region

#Region "条件用ＳＱＬ作成"
    ''' <summary>
    '''条件用ＳＱＬ作成を作成する
    ''' </summary>
    ''' <param name="PO_SetWhere">WHEREを設定するＡＲＲＡＹ</param>
    ''' <returns>ＳＱＬ</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_Joken(ByVal PO_SetWhere() As enmWhere) As String
        ' Returns filter fragments built from m_Joken for the groups listed in PO_SetWhere. Every
        ' fragment ends with AND, so the caller must always follow it with one more condition.
        ' Single quotes in the values are doubled before embedding.
        Dim strSQL As New Text.StringBuilder
        ' Only the presence of a group matters: duplicates change nothing, and an empty array
        ' yields an empty string.
        Dim lstWhere As New List(Of enmWhere)(PO_SetWhere)

        strSQL.Length = 0
        With m_Joken
            '商品
            If lstWhere.IndexOf(enmWhere.Hin) <> -1 Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                ' For example, with {All}, HinCdFr "A100" and HinCdTo "", only " R31.HIN_CD >=
                ' 'A100' AND " is produced. This needs an R31 alias in the caller's query.
                If .HinCdFr <> "" Then
                    strSQL.AppendLine(" R31.HIN_CD >= '" & .HinCdFr.Replace("'", "''") & "' AND ")
                End If

                If .HinCdTo <> "" Then
                    strSQL.AppendLine(" R31.HIN_CD <= '" & .HinCdTo.Replace("'", "''") & "' AND ")
                End If

            End If

            ' Same range as above but on M52.HIN_CD, for callers that have M52 and no R31. It is
            ' not implied by All.
            If lstWhere.IndexOf(enmWhere.Hin_M52) <> -1 Then
                '商品
                If .HinCdFr <> "" Then
                    strSQL.AppendLine(" M52.HIN_CD >= '" & .HinCdFr.Replace("'", "''") & "' AND ")
                End If

                If .HinCdTo <> "" Then
                    strSQL.AppendLine(" M52.HIN_CD <= '" & .HinCdTo.Replace("'", "''") & "' AND ")
                End If

            End If

            '品区分
            If lstWhere.IndexOf(enmWhere.HinKbn) <> -1 Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                ' Each of the five HIN_KBN fields filters by equality on its own, so several set
                ' fields combine with AND.
                If .HinKbn1 <> "" Then
                    strSQL.AppendLine(" M52.HIN_KBN1 = '" & .HinKbn1.Replace("'", "''") & "' AND  ")
                End If

                If .HinKbn2 <> "" Then
                    strSQL.AppendLine(" M52.HIN_KBN2 = '" & .HinKbn2.Replace("'", "''") & "' AND  ")
                End If

                If .HinKbn3 <> "" Then
                    strSQL.AppendLine(" M52.HIN_KBN3 = '" & .HinKbn3.Replace("'", "''") & "' AND  ")
                End If

                If .HinKbn4 <> "" Then
                    strSQL.AppendLine(" M52.HIN_KBN4 = '" & .HinKbn4.Replace("'", "''") & "' AND  ")
                End If

                If .HinKbn5 <> "" Then
                    strSQL.AppendLine(" M52.HIN_KBN5 = '" & .HinKbn5.Replace("'", "''") & "' AND  ")
                End If
            End If

            If lstWhere.IndexOf(enmWhere.HinBnr) <> -1 Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                '品分類
                If .HinBnrCd1 <> "" Then
                    ' The six HIN_BNR_CD levels work the same way: each non-empty field adds one
                    ' equality test.
                    strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & .HinBnrCd1.Replace("'", "''") & "' AND ")
                End If

                If .HinBnrCd2 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & .HinBnrCd2.Replace("'", "''") & "' AND ")
                End If

                If .HinBnrCd3 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & .HinBnrCd3.Replace("'", "''") & "' AND ")
                End If

                If .HinBnrCd4 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD4 = '" & .HinBnrCd4.Replace("'", "''") & "' AND ")
                End If

                If .HinBnrCd5 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD5 = '" & .HinBnrCd5.Replace("'", "''") & "' AND ")
                End If

                If .HinBnrCd6 <> "" Then
                    strSQL.AppendLine(" M52.HIN_BNR_CD6 = '" & .HinBnrCd6.Replace("'", "''") & "' AND ")
                End If
            End If

        End With

        ' The result is either empty or ends with a trailing AND that the caller's company-code
        ' condition completes.
        Return strSQL.ToString
    End Function
#End Region

End Module
