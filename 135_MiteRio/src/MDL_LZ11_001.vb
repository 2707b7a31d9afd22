' Builds and runs the SQL for an inventory ledger report over the R31_SOUKO_HIN movement rows, at
' item or lot level as set in the shared m_Joken criteria. GetData assembles one statement that
' starts from R31 and left-joins three aggregated subqueries: the carry-over before the period
' (SubMakeSql_Kurikoshi), in-period purchase, sales and other movements (SubMakeSql_KikanData),
' and the balance with its valuation up to the period end (SubMakeSql_ZanData, fed by
' SubMakeSql_LotFl_Normal, SubMakeSql_LotFl_Lot and SubMakeSql_LastSirTnk). Every builder reads
' m_Joken, gstrKaiCd and the stock-basis globals while the text is built, so m_Joken must be
' filled before GetData runs. GetData returns the statement it ran through PO_SQL, and GetBunrui
' wraps that text to list the distinct page-break groups. Both public functions return 0 on
' success, or -255 with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports LornefenFkCM.FK01_DB
Imports LornefenFkCM.FK01

Module MDL_LZ11_001

    ''' <summary>
    ''' Report granularity: Hin reports at item level and, unless LotFlFukumu is set, only non-lot
    ''' stock. Lot reports at lot level, keys every subquery by LOT_RENBAN as well, and adds the lot
    ''' number, lot-in date and sell-by date columns.
    ''' </summary>
    Public Enum TyohyoSyu
        Hin = 0
        Lot = 1
    End Enum

    ''' <summary>
    ''' Filter groups that SubMakeSql_Joken can emit. All (-1) switches on every group at once,
    ''' whatever else is in the array.
    ''' </summary>
    Private Enum enmWhere
        All = -1
        Souko = 0
        Hin = 1
        LotAimai = 2
        HinKbn = 3
        HinBnr = 4
    End Enum

    '帳票出力条件
    Public Structure Joken
        ''' <summary>
        ''' Criteria for one report run, read by every SQL builder below through m_Joken. KikanFr is
        ''' the exclusive end of the carry-over window and the inclusive start of the period.
        ''' KikanTo is the inclusive end of both the period and the balance window.
        ''' </summary>
        Dim KikanFr As String           '期間FROM
        Dim KikanTo As String           '期間TO
        Dim Tyohyo As TyohyoSyu         '帳票種類
        Dim LotFlFukumu As Boolean      'ロット品を含む

        '品名
        Dim SoukoCd As String          '倉庫コード
        ''' <summary>
        ''' An empty string switches a filter off: SubMakeSql_Joken emits a condition only for
        ''' non-empty values. The two ends of the item range are independent, so giving only HinCdFr
        ''' leaves the range open at the top.
        ''' </summary>
        Dim HinCdFr As String           '品名FROM
        Dim HinCdTo As String           '品名TO
        Dim LotAimai As String          'LOT(曖昧検索)
        ''' <summary>
        ''' Sell-by range, applied in GetData to the SELL_BY_YMD column of the balance subquery; for
        ''' lot rows that column holds R33.SELL_BY_YMD.
        ''' </summary>
        Dim SellByYmd_Fr As String '賞味期限FROM
        Dim SellByYmd_To As String '賞味期限TO
        '品区分(ALL)
        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        '品分類(ALL)
        Dim HinBnrCd1 As String
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String
        Dim HinBnrCd4 As String
        Dim HinBnrCd5 As String
        Dim HinBnrCd6 As String

        ''' <summary>
        ''' When True, GetData drops rows whose balance quantity, weight and amount are all zero.
        ''' Rows with no balance match are dropped as well, because the comparisons against NULL
        ''' make the NOT expression unknown.
        ''' </summary>
        Dim Jogai_ZanZero As Boolean    '残数量ゼロ行を除く

        'その他
        Dim KaiPage_Souko As Integer    '倉庫別改ページ(0:なし/1:あり) → 0:なしは非表示
        ''' <summary>
        ''' 0 means no classification page break. 1 to 6 choose which M52.HIN_BNR_CDn becomes
        ''' KAIPAGE_HIN_BNR_CD and which M51 level (HIN_BNR_KBN) supplies its name. GetBunrui adds
        ''' the page-break key columns for any non-zero value.
        ''' </summary>
        Dim KaiPage_Hinbnr As Integer   '品分類別改ページIndex
        ''' <summary>
        ''' 1 to 6 choose the classification level whose M51 name is returned as HIN_BNR_NM.
        ''' </summary>
        Dim TargetHinBnr As Integer     '対象(集計単位)品分類Index
        Dim Hyoji_Kuri As Boolean       '数量クリア列表示フラグ
        Dim Hyoji_Sir As Boolean        '数量仕入列表示フラグ
        Dim Hyoji_Uri As Boolean        '数量売上列表示フラグ
        Dim Hyoji_Oth As Boolean        '数量その他列表示フラグ
        ''' <summary>
        ''' Resets everything to the unfiltered default. All text criteria are emptied, so
        ''' SubMakeSql_Joken adds no condition. The report is item-level without lot items, with no
        ''' warehouse or classification page break, classification level 1 for HIN_BNR_NM, and all
        ''' four quantity column groups shown.
        ''' </summary>
        Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            Tyohyo = TyohyoSyu.Hin
            LotFlFukumu = False
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            LotAimai = ""
            SellByYmd_Fr = "" : SellByYmd_To = ""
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
            Jogai_ZanZero = False
            ' Warehouse break: the data builders add SOUKO_CD columns, joins and grouping only
            ' when this is exactly 1. At 0, all warehouses merge into one row per item or lot.
            KaiPage_Souko = 0
            KaiPage_Hinbnr = 0
            TargetHinBnr = 1 '変更不可
            Hyoji_Kuri = True
            Hyoji_Sir = True
            Hyoji_Uri = True
            Hyoji_Oth = True
        End Sub
    End Structure

#Region "データ取得SQL作成"

    ''' <summary>
    ''' Lists the distinct page-break groups of an already built report query. PI_MainSQL is wrapped
    ''' as the derived table G and reduced to SELECT DISTINCT over the group key columns, ordered by
    ''' the same columns, and the result goes into PO_ds. PI_MainSQL must output KAISYA_CD, plus
    ''' SOUKO_CD/SOUKO_RM and KAIPAGE_HIN_BNR_CD/NM whenever those breaks are on, as the PO_SQL text
    ''' from GetData does for the same m_Joken.
    ''' </summary>
    Public Function GetBunrui(ByVal PI_MainSQL As String,
                              ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim StrSQL As New Text.StringBuilder

        Dim intRtn As Integer
        ' The result stays -255 unless the query succeeds, so both the failure jump and the Catch
        ' path return it.
        intRtn = -255
        Dim v_Order As Integer = 0
        Dim v_GroupKey As String
        Try
            PO_ErrMsg = ""

            '---SQLの編集
            v_GroupKey = "KAISYA_CD"
            v_Order += 1
            With m_Joken
                ' Example: KaiPage_Souko = 1 and KaiPage_Hinbnr = 2 give the key
                ' KAISYA_CD,SOUKO_CD,SOUKO_RM,KAIPAGE_HIN_BNR_CD,KAIPAGE_HIN_BNR_NM, so one row
                ' per company, warehouse and level-2 classification.
                If .KaiPage_Souko <> 0 Then v_GroupKey += ",SOUKO_CD,SOUKO_RM"
                If .KaiPage_Hinbnr <> 0 Then v_GroupKey += ",KAIPAGE_HIN_BNR_CD,KAIPAGE_HIN_BNR_NM"
            End With

            StrSQL.Length = 0
            ' A derived table needs an alias, hence G. The same key string serves as both the
            ' select list and the sort order, so groups come back sorted by company, then
            ' warehouse, then classification.
            StrSQL.AppendLine(" SELECT DISTINCT " & v_GroupKey & " FROM (")
            StrSQL.AppendLine(PI_MainSQL)
            StrSQL.AppendLine(" ) AS G ")
            StrSQL.AppendLine(" ORDER BY " & v_GroupKey)

            '---SQL実行
            If gcnnMain.ExecuteAdapter(StrSQL.ToString, PO_ds, "") < 0 Then
                ' A negative ExecuteAdapter result counts as failure. The message is set and
                ' control jumps past intRtn = 0 to Proc_Exit, so the function returns -255.
                PO_ErrMsg = "改ページ用データの取得に失敗しました"
                GoTo Proc_Exit
            End If

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' module's type name and method name. The exception is not rethrown; only the -255
            ' result and the message report it.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
Proc_Exit:
        GetBunrui = intRtn
    End Function

    ''' <summary>
    ''' Builds the report's main statement, stores it in PO_SQL and fills PO_ds with its rows.
    ''' R31_SOUKO_HIN drives the statement. It left-joins the KURI, TORI and ZAN aggregates on item,
    ''' plus warehouse when the warehouse break is on and lot serial for the Lot report. It then
    ''' joins the item, warehouse and classification masters and applies the shared filters. SELECT
    ''' DISTINCT collapses the many R31 movement rows of a key into its output rows.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet,
                             ByRef PO_SQL As String,
                             ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New Text.StringBuilder

        Dim intRtn As Integer
        intRtn = -255

        '条件
        Dim arrWhere() As enmWhere = {enmWhere.All} ' 検索対象項目
        Try
            PO_ErrMsg = ""

            '---SQLの編集
            'メインSELECT
            StrSQL.Length = 0
            ' The column list must not end in a comma: every optional block below ends in a comma,
            ' and TANKA closes the list.
            StrSQL.AppendLine(" SELECT DISTINCT ")

            With m_Joken
                ' Lot columns come first. ZAN supplies LOT_IN_YMD and SELL_BY_YMD only when the
                ' balance subquery is built for the Lot report, which is the same condition as
                ' here.
                If .Tyohyo = TyohyoSyu.Lot Then
                    StrSQL.AppendLine(" R31.LOT_RENBAN,  ")
                    StrSQL.AppendLine(" R31.LOT_NO,  ")
                    StrSQL.AppendLine(" ZAN.LOT_IN_YMD,  ")
                    StrSQL.AppendLine(" ZAN.SELL_BY_YMD,  ")
                End If

                StrSQL.AppendLine(" R31.KAISYA_CD,  ")

                ' Warehouse columns appear only for exactly 1. The KURI, TORI and ZAN join
                ' conditions and the M50 join below use the same test, so any SOUKO_CD they
                ' reference exists in each subquery.
                If .KaiPage_Souko = 1 Then
                    StrSQL.AppendLine(" R31.SOUKO_CD,  ")
                    StrSQL.AppendLine(" ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM,  ")
                End If

                StrSQL.AppendLine(" R31.HIN_CD,  ")
                StrSQL.AppendLine(" ISNULL(M52.HIN_NM,'') AS HIN_NM,  ")

                ' Turns the valuation method code into a label: 1 last purchase, 12 per-warehouse
                ' moving average, 3 stock unit price, 13 monthly total average, 21 lot cost.
                ' Anything else, including NULL when M52 has no row, gets standard cost.
                StrSQL.AppendLine(" CASE M52.TANA_HOU WHEN 1 THEN '最終仕入' WHEN 12 THEN '倉庫別移動平均'  ")
                StrSQL.AppendLine(" WHEN 3 THEN '在庫単価' ")
                StrSQL.AppendLine(" WHEN 13 THEN '月別総平均' WHEN 21 THEN 'ﾛｯﾄ原価' ELSE '標準原価' END AS TANA_HOU, ")

                ' Label only. The valuation in SubMakeSql_ZanData branches on 'P' (quantity
                ' prices) versus any other value (weight prices).
                StrSQL.AppendLine(" CASE ISNULL(M52.ZAI_TANKA_FL,'') WHEN 'K' THEN '重量' ELSE '数量' END AS ZAI_TANKA_FL,  ")

                ' Page-break classification columns. An empty or missing code, and an empty or
                ' missing name, both become '指定なし', so such items sort and group as one bucket.
                ' Values outside 1 to 6 add no columns here.
                Select Case .KaiPage_Hinbnr
                    Case 1
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD1,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD1,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                    Case 2
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD2,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD2,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                    Case 3
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD3,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD3,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                    Case 4
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD4,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD4,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                    Case 5
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD5,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD5,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                    Case 6
                        StrSQL.AppendLine(" CASE ISNULL(M52.HIN_BNR_CD6,'') WHEN '' THEN '指定なし' ELSE ISNULL(M52.HIN_BNR_CD6,'') END  AS KAIPAGE_HIN_BNR_CD,  ")
                        StrSQL.AppendLine(" CASE ISNULL(M51_kai.HIN_BNR_NM,'') WHEN '' THEN '指定なし' ELSE ISNULL(M51_kai.HIN_BNR_NM,'') END  AS KAIPAGE_HIN_BNR_NM,   ")
                End Select

                ' HIN_BNR_NM comes from the M51_hyo join chosen by TargetHinBnr. It is empty when
                ' the item has no name at that level.
                StrSQL.AppendLine(" ISNULL(M51_hyo.HIN_BNR_NM,'') AS HIN_BNR_NM,  ")

                ' ISNULL turns a missing aggregate (no movement for the key in that window) into
                ' 0, so report rows show zeros instead of NULL.
                StrSQL.AppendLine(" ISNULL(KURI.KURI_SUR,0) AS KURI_SUR,  ")
                StrSQL.AppendLine(" ISNULL(KURI.KURI_JUR,0) AS KURI_JUR,  ")

                StrSQL.AppendLine(" ISNULL(TORI.SIR_SUR,0) AS SIR_SUR,  ")
                StrSQL.AppendLine(" ISNULL(TORI.SIR_JUR,0) AS SIR_JUR,  ")
                StrSQL.AppendLine(" ISNULL(TORI.URI_SUR,0) AS URI_SUR,  ")
                StrSQL.AppendLine(" ISNULL(TORI.URI_JUR,0) AS URI_JUR,  ")
                StrSQL.AppendLine(" ISNULL(TORI.OTH_SUR,0) AS OTH_SUR,  ")
                StrSQL.AppendLine(" ISNULL(TORI.OTH_JUR,0) AS OTH_JUR,  ")

                ' ZAN_ZEIOFF is the valued balance amount and TANKA the unit price used for it,
                ' both computed in SubMakeSql_ZanData.
                StrSQL.AppendLine(" ISNULL(ZAN.ZAN_SUR,0) AS ZAN_SUR,  ")
                StrSQL.AppendLine(" ISNULL(ZAN.ZAN_JUR,0) AS ZAN_JUR,  ")
                StrSQL.AppendLine(" ISNULL(ZAN.ZAN_ZEIOFF,0) AS ZAN_ZEIOFF,  ")
                StrSQL.AppendLine(" ISNULL(ZAN.TANKA,0) AS TANKA  ")
            End With

            ' R31 has no date condition in this outer query. Any key with at least one R31 row of
            ' any date that passes the WHERE below appears, even when all its totals are zero.
            StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")


            '条件付加(Kurikoshi)
            StrSQL.AppendLine(" LEFT JOIN(  ")
            ' Carry-over before the period. The ON clause is built piece by piece and each
            ' optional part ends in AND, so the closing company test must stay last.
            StrSQL.AppendLine(SubMakeSql_Kurikoshi())
            StrSQL.AppendLine(" ) AS KURI ON  ")
            ' Same warehouse test as the KURI select list and GROUP BY; the two must stay in step
            ' or the ON clause names a column the subquery lacks.
            If m_Joken.KaiPage_Souko = 1 Then
                StrSQL.AppendLine(" KURI.SOUKO_CD = R31.SOUKO_CD AND   ")
            End If
            StrSQL.AppendLine(" KURI.HIN_CD = R31.HIN_CD AND   ")
            ' For the Lot report the carry-over is also matched per lot serial, because KURI is
            ' grouped by LOT_RENBAN in that case.
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" KURI.LOT_RENBAN = R31.LOT_RENBAN AND   ")
            ' A company test in the ON clause only limits which joined rows match. R31 rows of
            ' other companies are removed by the final WHERE.
            StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "'  ")


            '条件付加(Deta)
            StrSQL.AppendLine(" LEFT JOIN(  ")
            ' In-period purchase, sales and other totals, joined on the same keys as KURI.
            StrSQL.AppendLine(SubMakeSql_KikanData())
            StrSQL.AppendLine(" ) AS TORI ON  ")
            If m_Joken.KaiPage_Souko = 1 Then
                StrSQL.AppendLine(" TORI.SOUKO_CD = R31.SOUKO_CD AND   ")
            End If

            StrSQL.AppendLine(" TORI.HIN_CD = R31.HIN_CD AND   ")
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" TORI.LOT_RENBAN = R31.LOT_RENBAN AND   ")
            StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "'  ")


            '条件付加(Zan)
            StrSQL.AppendLine(" LEFT JOIN(  ")
            ' Balance and valuation up to KikanTo, joined on the same keys.
            StrSQL.AppendLine(SubMakeSql_ZanData())
            StrSQL.AppendLine(" ) AS ZAN ON  ")
            If m_Joken.KaiPage_Souko = 1 Then
                StrSQL.AppendLine(" ZAN.SOUKO_CD = R31.SOUKO_CD AND   ")
            End If

            StrSQL.AppendLine(" ZAN.HIN_CD = R31.HIN_CD AND   ")
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" ZAN.LOT_RENBAN = R31.LOT_RENBAN AND   ")
            StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "'  ")


            '商品マスタ
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
            ' Item master for the labels and for the M52 filters from SubMakeSql_Joken. Because
            ' this is a LEFT JOIN, an R31 item without a master row has NULL M52 values and fails
            ' the M52.LOT_FL tests below, except in the Hin report with LotFlFukumu, where those
            ' tests are absent.
            StrSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND ")
            StrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The warehouse master is joined only when the warehouse columns are selected, since
            ' SOUKO_RM is read from it.
            If m_Joken.KaiPage_Souko = 1 Then
                '倉庫マスタ
                StrSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
                StrSQL.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND ")
                StrSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
            '品分類マスタ
            Select Case m_Joken.KaiPage_Hinbnr
                ' M51 is keyed by level (HIN_BNR_KBN) and code, so level n must pair with
                ' M52.HIN_BNR_CDn. M51_kai feeds the page-break name.
                Case 1
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 1 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 2
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 2 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD2 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 3
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 3 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD3 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 4
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 4 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD4 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 5
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 5 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD5 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 6
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_kai ON ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_KBN = 6 AND ")
                    StrSQL.AppendLine(" M51_kai.HIN_BNR_CD = M52.HIN_BNR_CD6 AND ")
                    StrSQL.AppendLine(" M51_kai.KAISYA_CD ='" & gstrKaiCd & "' ")
            End Select
            ' A second copy of M51, under the alias M51_hyo, is chosen by TargetHinBnr for the
            ' HIN_BNR_NM column. The separate alias lets both joins read the same table at
            ' different levels.
            Select Case m_Joken.TargetHinBnr
                Case 1
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 1 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 2
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 2 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD2 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 3
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 3 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD3 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 4
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 4 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD4 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 5
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 5 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD5 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
                Case 6
                    StrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51_hyo ON ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_KBN = 6 AND ")
                    StrSQL.AppendLine(" M51_hyo.HIN_BNR_CD = M52.HIN_BNR_CD6 AND ")
                    StrSQL.AppendLine(" M51_hyo.KAISYA_CD ='" & gstrKaiCd & "' ")
            End Select

            ' Every fragment appended after WHERE ends in AND, and the company test at the end
            ' closes the chain. With every filter empty, the WHERE reduces to that test and the
            ' lot tests.
            StrSQL.AppendLine(" WHERE   ")
            '条件付加
            StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))
            If m_Joken.Jogai_ZanZero Then
                StrSQL.AppendLine(" NOT (ZAN.ZAN_SUR = 0 AND ZAN.ZAN_JUR = 0 AND ZAN.ZAN_ZEIOFF = 0) AND   ")
            End If
            ' Lot report: only lot-managed items that have a lot serial. Hin report: lot items are
            ' excluded unless LotFlFukumu is True; then neither test is added and both kinds
            ' remain.
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then
                StrSQL.AppendLine(" R31.LOT_RENBAN <> 0 AND M52.LOT_FL = 1 AND  ")
            Else
                If m_Joken.LotFlFukumu = False Then
                    StrSQL.AppendLine(" R31.LOT_RENBAN = 0 AND M52.LOT_FL = 0 AND  ")
                End If
            End If
            ' Sell-by bounds are inclusive comparisons. Single quotes in the input are doubled so
            ' they stay inside the literal.
            If m_Joken.SellByYmd_Fr <> "" Then StrSQL.AppendLine(" ZAN.SELL_BY_YMD >='" & Replace(m_Joken.SellByYmd_Fr, "'", "''") & "' AND ")
            If m_Joken.SellByYmd_To <> "" Then StrSQL.AppendLine(" ZAN.SELL_BY_YMD <='" & Replace(m_Joken.SellByYmd_To, "'", "''") & "' AND ")
            StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "'    ")

            '伝票データSQLの保持
            PO_SQL = StrSQL.ToString

            '---SQL実行
            If gcnnMain.ExecuteAdapter(StrSQL.ToString, PO_ds, "") < 0 Then
                ' PO_SQL is already set at this point, so the caller gets the statement even when
                ' execution fails. The result stays -255.
                PO_ErrMsg = "在庫データの取得に失敗しました"
                GoTo Proc_Exit
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
Proc_Exit:
        GetData = intRtn
    End Function

#End Region

#Region "SQL SubRoutine"
    ''' <summary>
    ''' 在庫表データSQL取得
    ''' </summary>
    ''' <returns>SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_Kurikoshi() As String
        ' Carry-over quantities per key. Sums SUR and JUR of the R31 rows from the stock start
        ' date gunyZAIKO_KAISI_YMD (inclusive) up to KikanFr (exclusive), limited to stock-managed
        ' items and the shared filters. Together with the period totals from SubMakeSql_KikanData,
        ' which start at KikanFr inclusive, the two windows cover the start date through KikanTo
        ' without overlap.
        Dim StrSQL As New Text.StringBuilder
        '条件
        Dim arrWhere() As enmWhere = {enmWhere.All} ' 検索対象項目


        StrSQL.Length = 0
        StrSQL.AppendLine(" SELECT  ")

        ' The key columns selected here must match the GROUP BY below and the ON clause in
        ' GetData: SOUKO_CD only with the warehouse break, LOT_RENBAN and LOT_NO only for the Lot
        ' report.
        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD,  ")
        StrSQL.AppendLine(" R31.HIN_CD,  ")
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" R31.LOT_RENBAN,R31.LOT_NO,  ")

        StrSQL.AppendLine(" SUM(SUR) AS KURI_SUR,  ")
        StrSQL.AppendLine(" SUM(JUR) AS KURI_JUR  ")

        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")

        '商品マスタ
        StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        StrSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
        StrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "'  ")

        StrSQL.AppendLine(" WHERE  ")

        '在庫計上基準伝票日付存在時
        If gunyZAIKO_KJN = 0 Then
            ' gunyZAIKO_KJN = 0 dates movements by DEN_YMD, and any other value by INOUT_YMD. The
            ' period and balance builders switch the same way, so all three windows use one date
            ' basis.
            StrSQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
        Else
            '在庫計上基準入出庫日付存在時
            StrSQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.INOUT_YMD <  '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
        End If

        ' Same lot rule as GetData's WHERE, so the carry-over counts exactly the kinds of rows the
        ' report shows.
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then
            StrSQL.AppendLine(" R31.LOT_RENBAN <> 0 AND M52.LOT_FL = 1 AND  ")
        Else
            If m_Joken.LotFlFukumu = False Then
                StrSQL.AppendLine(" R31.LOT_RENBAN = 0 AND M52.LOT_FL = 0 AND  ")
            End If
        End If
        ' Only stock-managed items. Because M52 is LEFT JOINed, this also drops R31 rows that have
        ' no item master.
        StrSQL.AppendLine(" M52.ZAIKO_YOUHI =1 AND ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine(" GROUP BY   ")
        ' The column order differs between the branches, but each branch groups on exactly the key
        ' columns selected above. LOT_NO is grouped beside LOT_RENBAN because it is selected too.
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then
            StrSQL.AppendLine(" R31.LOT_RENBAN,R31.LOT_NO,   ")

            If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")

            StrSQL.AppendLine(" R31.HIN_CD   ")
        Else
            If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD,   ")

            StrSQL.AppendLine(" R31.HIN_CD   ")
        End If

        Return StrSQL.ToString
    End Function

    ''' <summary>
    ''' 期間内データSQL取得
    ''' </summary>
    ''' <returns>SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_KikanData() As String

        ' Period movements per key, split by voucher class DEN_BNR_CD: '1' counts as purchases,
        ' '5' as sales with its sign flipped, and every other class as other. Three SELECTs, one
        ' per class, are joined by UNION ALL, and the outer query re-sums them so each key gets
        ' one row carrying all six totals. The period runs from KikanFr through KikanTo, inclusive
        ' at both ends.
        Dim StrSQL As New Text.StringBuilder

        Dim arrWhere() As enmWhere = {enmWhere.All} ' 検索対象項目
        ' 'OTHER_DEN' is only a marker that falls to Case Else in both Select Case blocks. The
        ' order matters: UNION ALL is appended after the first two entries and not after the last.
        Dim ArrDenKbn() As String = {"1", "5", "OTHER_DEN"}

        StrSQL.Length = 0
        StrSQL.AppendLine(" SELECT  ")
        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" TORI.SOUKO_CD, ")
        StrSQL.AppendLine(" TORI.HIN_CD, ")
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" TORI.LOT_RENBAN,TORI.LOT_NO,  ")

        StrSQL.AppendLine(" SUM(SIR_SUR) AS SIR_SUR, ")
        StrSQL.AppendLine(" SUM(SIR_JUR) AS SIR_JUR, ")
        StrSQL.AppendLine(" SUM(URI_SUR) AS URI_SUR, ")
        StrSQL.AppendLine(" SUM(URI_JUR) AS URI_JUR, ")
        StrSQL.AppendLine(" SUM(OTH_SUR) AS OTH_SUR, ")
        StrSQL.AppendLine(" SUM(OTH_JUR) AS OTH_JUR ")
        StrSQL.AppendLine(" FROM ")
        StrSQL.AppendLine(" ( ")
        For ii As Integer = 0 To ArrDenKbn.Length - 1
            StrSQL.AppendLine(" SELECT  ")

            If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD,  ")

            StrSQL.AppendLine(" R31.HIN_CD,  ")
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine(" R31.LOT_RENBAN,R31.LOT_NO,  ")

            ' Each branch fills its own pair of columns with SUM and sets the other four to 0. The
            ' three SELECTs then have identical columns in identical order, as UNION ALL requires.
            Select Case ArrDenKbn(ii)

                Case "1"
                    StrSQL.AppendLine(" SUM(SUR) AS SIR_SUR,  ")
                    StrSQL.AppendLine(" SUM(JUR) AS SIR_JUR,  ")
                    StrSQL.AppendLine(" 0 AS URI_SUR,  ")
                    StrSQL.AppendLine(" 0 AS URI_JUR,  ")
                    StrSQL.AppendLine(" 0 AS OTH_SUR,  ")
                    StrSQL.AppendLine(" 0 AS OTH_JUR  ")

                Case "5"
                    StrSQL.AppendLine(" 0 AS SIR_SUR,  ")
                    StrSQL.AppendLine(" 0 AS SIR_JUR,  ")
                    ' Sales rows are negated: a row with SUR -5 adds 5 to URI_SUR, and a row with
                    ' SUR 3 adds -3.
                    StrSQL.AppendLine(" SUM(SUR *-1) AS URI_SUR,  ")
                    StrSQL.AppendLine(" SUM(JUR *-1) AS URI_JUR,  ")
                    StrSQL.AppendLine(" 0 AS OTH_SUR,  ")
                    StrSQL.AppendLine(" 0 AS OTH_JUR  ")

                Case Else '売上伝票、仕入伝票以外
                    StrSQL.AppendLine(" 0 AS SIR_SUR,  ")
                    StrSQL.AppendLine(" 0 AS SIR_JUR,  ")
                    StrSQL.AppendLine(" 0 AS URI_SUR,  ")
                    StrSQL.AppendLine(" 0 AS URI_JUR,  ")
                    ' Other movements keep their sign, so they net out in OTH_SUR; rows of +4 and
                    ' -6 give -2.
                    StrSQL.AppendLine(" SUM(SUR) AS OTH_SUR,  ")
                    StrSQL.AppendLine(" SUM(JUR) AS OTH_JUR  ")

            End Select

            StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
            '商品マスタ
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            StrSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
            StrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "'  ")

            StrSQL.AppendLine(" WHERE  ")

            '-----伝票区分に基づくSQLの条件を設定(数量とある限りはNoneではあり得ない)
            Select Case ArrDenKbn(ii)
                Case "1"
                    StrSQL.AppendLine(" R31.DEN_BNR_CD = '1' AND ")

                Case "5"
                    StrSQL.AppendLine(" R31.DEN_BNR_CD = '5' AND ")

                Case Else '売上伝票、仕入伝票以外
                    ' NOT IN also excludes rows whose DEN_BNR_CD is NULL, because the test is
                    ' unknown for NULL.
                    StrSQL.AppendLine(" R31.DEN_BNR_CD NOT IN ('1','5') AND ")

            End Select

            '展開したデータの日付（在庫計上基準伝票日付）
            If gunyZAIKO_KJN = 0 Then
                ' Both ends of the period are inclusive, on the same date basis as the carry-over.
                StrSQL.AppendLine(" R31.DEN_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
            Else
                '（在庫計上基準入出庫日付）
                StrSQL.AppendLine(" R31.INOUT_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND R31.INOUT_YMD <=  '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
            End If

            If m_Joken.Tyohyo = TyohyoSyu.Lot Then
                StrSQL.AppendLine(" R31.LOT_RENBAN <> 0 AND M52.LOT_FL = 1 AND  ")
            Else
                If m_Joken.LotFlFukumu = False Then
                    StrSQL.AppendLine(" R31.LOT_RENBAN = 0 AND M52.LOT_FL = 0 AND  ")
                End If
            End If

            StrSQL.AppendLine(" M52.ZAIKO_YOUHI =1 AND ")

            '各種条件指定
            StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

            StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")

            StrSQL.AppendLine(" GROUP BY   ")
            If m_Joken.Tyohyo = TyohyoSyu.Lot Then
                StrSQL.AppendLine(" R31.LOT_RENBAN,R31.LOT_NO,  ")

                If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")

                StrSQL.AppendLine(" R31.HIN_CD   ")
            Else
                If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD,   ")

                StrSQL.AppendLine(" R31.HIN_CD   ")
            End If

            ' UNION ALL follows only the first two classes. Adding a class to ArrDenKbn needs this
            ' test extended, so that only the last SELECT goes without UNION ALL.
            If ArrDenKbn(ii) = "1" Then
                StrSQL.AppendLine(" UNION ALL  ")
            ElseIf ArrDenKbn(ii) = "5" Then
                StrSQL.AppendLine(" UNION ALL  ")
            End If

        Next

        ' The inner union yields up to three rows per key, and regrouping on the same keys sums
        ' them into one. A purchase row with SIR_SUR 10 and a sales row with URI_SUR 4 become one
        ' row: SIR_SUR 10, URI_SUR 4, OTH_SUR 0.
        StrSQL.AppendLine(" ) AS TORI ")

        StrSQL.AppendLine("  GROUP BY  ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine("  TORI.SOUKO_CD, ")

        StrSQL.AppendLine("  TORI.HIN_CD ")
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then StrSQL.AppendLine("  ,TORI.LOT_RENBAN,TORI.LOT_NO ")

        Return StrSQL.ToString

    End Function
    ''' <summary>
    ''' 在庫表残数量算出
    ''' </summary>
    ''' <returns>SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_ZanData() As String

        ' Balance per key up to KikanTo, with its valuation. The inner rows Z come from
        ' SubMakeSql_LotFl_Normal, from SubMakeSql_LotFl_Lot, or from both joined by UNION ALL for
        ' the Hin report with LotFlFukumu. Both fragments produce the same column list, so the
        ' union lines up. The outer query re-sums SUR and JUR and picks the unit price and amount
        ' by M52.ZAI_TANKA_FL and M52.TANA_HOU.
        Dim StrSQL As New Text.StringBuilder

        'LOT区分＝通常と、LOT区分＝ロットやLOT区分＝
        '                                        通常+ロットを一緒に出力するのは条件追加

        StrSQL.Length = 0
        StrSQL.AppendLine(" SELECT  ")

        StrSQL.AppendLine(" Z.KAISYA_CD, ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" Z.SOUKO_CD, ")


        StrSQL.AppendLine(" Z.HIN_CD, ")
        ' Hin report: TANKA follows the valuation method, using the quantity price columns for 'P'
        ' items and the weight price columns otherwise. Methods 12 and 21 have no single price
        ' here and show 0; their amount comes from the stored ZEIOFF instead.
        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
            StrSQL.AppendLine(" CASE M52.ZAI_TANKA_FL WHEN 'P' THEN  ")
            StrSQL.AppendLine("  CASE M52.TANA_HOU WHEN 1 THEN Z.SUR_LAST_TNK WHEN 12 THEN 0   ")
            StrSQL.AppendLine("  WHEN 3 THEN Z.ZAIKO_TNK_NUKI ")
            StrSQL.AppendLine("  WHEN 13 THEN Z.MONTH_AVG_SUR_TNK WHEN 21 THEN 0 ELSE Z.HGEN_TNK_NUKI END  ")
            StrSQL.AppendLine(" ELSE ")
            StrSQL.AppendLine("  CASE M52.TANA_HOU WHEN 1 THEN Z.JUR_LAST_TNK WHEN 12 THEN 0   ")
            StrSQL.AppendLine("  WHEN 3 THEN Z.ZAIKO_JUR_TNK_NUKI ")
            StrSQL.AppendLine("  WHEN 13 THEN Z.MONTH_AVG_JUR_TNK WHEN 21 THEN 0 ELSE Z.HGEN_JUR_TNK_NUKI END  ")
            StrSQL.AppendLine(" END AS TANKA, ")
        Else
            ' Lot report: TANKA is the lot's own cost price from R33, by quantity or weight under
            ' the same 'P' test, and the lot's dates are added.
            StrSQL.AppendLine(" ISNULL(Z.SELL_BY_YMD,'') AS SELL_BY_YMD, ")
            StrSQL.AppendLine(" ISNULL(Z.LOT_IN_YMD,'') AS LOT_IN_YMD, ")
            StrSQL.AppendLine(" CASE M52.ZAI_TANKA_FL WHEN 'P' THEN  ")
            StrSQL.AppendLine("  Z.LOT_GENTANKA_SUR   ")
            StrSQL.AppendLine(" ELSE ")
            StrSQL.AppendLine("  Z.LOT_GENTANKA_JUR   ")
            StrSQL.AppendLine(" END AS TANKA, ")
        End If
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then
            StrSQL.AppendLine(" Z.LOT_NO, ")
            StrSQL.AppendLine(" Z.LOT_RENBAN, ")
        End If

        StrSQL.AppendLine("  ")

        ' The amount below sums per-row rounded products, so it can differ from the unit price
        ' times the summed quantity.
        StrSQL.AppendLine(" SUM(Z.SUR) AS ZAN_SUR, ")
        StrSQL.AppendLine(" SUM(Z.JUR) AS ZAN_JUR, ")

        ' Example for a 'P' item under method 1: a Z row with SUR 7 and SUR_LAST_TNK 120.4 gives
        ' ROUND(842.8,0) = 843. Methods 12 and 21 take the Z row's summed ZEIOFF, which for lot
        ' rows is already lot cost times quantity, rounded per R31 row. The CASE sits outside SUM
        ' and tests M52 columns, which is why those columns are in the GROUP BY.
        StrSQL.AppendLine("  CASE M52.ZAI_TANKA_FL WHEN 'P' THEN  ")
        StrSQL.AppendLine("   CASE M52.TANA_HOU  ")
        StrSQL.AppendLine("   WHEN 1 THEN SUM(ROUND(Z.SUR * Z.SUR_LAST_TNK,0)) ")
        StrSQL.AppendLine("   WHEN 12 THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        StrSQL.AppendLine("   WHEN 21 THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        StrSQL.AppendLine("   WHEN 3 THEN SUM(ROUND(Z.SUR * Z.ZAIKO_TNK_NUKI,0)) ")
        StrSQL.AppendLine("   WHEN 13 THEN SUM(ROUND(Z.SUR * Z.MONTH_AVG_SUR_TNK,0)) ")
        StrSQL.AppendLine("   ELSE SUM(ROUND(Z.SUR * Z.HGEN_TNK_NUKI,0)) END ")
        StrSQL.AppendLine("  ELSE ")
        StrSQL.AppendLine("   CASE M52.TANA_HOU  ")
        StrSQL.AppendLine("   WHEN 1 THEN SUM(ROUND(Z.JUR * Z.JUR_LAST_TNK,0)) ")
        StrSQL.AppendLine("   WHEN 12 THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        StrSQL.AppendLine("   WHEN 21 THEN SUM(ROUND(Z.ZEIOFF,0)) ")
        StrSQL.AppendLine("   WHEN 3 THEN SUM(ROUND(Z.JUR * Z.ZAIKO_JUR_TNK_NUKI ,0)) ")
        StrSQL.AppendLine("   WHEN 13 THEN SUM(ROUND(Z.JUR * Z.MONTH_AVG_JUR_TNK,0)) ")
        StrSQL.AppendLine("   ELSE SUM(ROUND(Z.JUR * Z.HGEN_JUR_TNK_NUKI,0)) END ")
        StrSQL.AppendLine("  END AS ZAN_ZEIOFF ")
        StrSQL.AppendLine("  ")


        StrSQL.AppendLine(" FROM ")
        StrSQL.AppendLine(" ( ")

        ' The Hin report reads non-lot items, and lot items as well when LotFlFukumu is set. The
        ' Lot report reads lot items only.
        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
            StrSQL.AppendLine(SubMakeSql_LotFl_Normal())
            If m_Joken.LotFlFukumu = True Then
                StrSQL.AppendLine("  ")
                StrSQL.AppendLine(" UNION ALL ")
                StrSQL.AppendLine("  ")
                StrSQL.AppendLine(SubMakeSql_LotFl_Lot())
            End If
        End If
        If m_Joken.Tyohyo = TyohyoSyu.Lot Then
            StrSQL.AppendLine(SubMakeSql_LotFl_Lot())
        End If

        StrSQL.AppendLine(" ) AS Z ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" --商品マスタ ")
        ' The item master is joined again here because TANA_HOU and ZAI_TANKA_FL are chosen after
        ' the union.
        StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        StrSQL.AppendLine(" M52.HIN_CD = Z.HIN_CD AND  ")
        StrSQL.AppendLine(" M52.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine(" WHERE  ")
        StrSQL.AppendLine(" Z.KAISYA_CD = '" & gstrKaiCd & "' ")


        ' Every column selected without an aggregate must be listed: the keys, the two M52 codes
        ' and, by report kind, either the price columns (Hin) or the lot dates, lot prices and lot
        ' identifiers (Lot).
        StrSQL.AppendLine(" GROUP BY  ")

        StrSQL.AppendLine(" Z.KAISYA_CD, ")
        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" Z.SOUKO_CD, ")


        StrSQL.AppendLine(" Z.HIN_CD, ")
        StrSQL.AppendLine(" M52.TANA_HOU, ")
        StrSQL.AppendLine(" M52.ZAI_TANKA_FL, ")

        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
            StrSQL.AppendLine(" Z.SUR_LAST_TNK, ")
            StrSQL.AppendLine(" Z.MONTH_AVG_SUR_TNK, ")
            StrSQL.AppendLine(" Z.ZAIKO_TNK_NUKI, ")
            StrSQL.AppendLine(" Z.HGEN_TNK_NUKI, ")
            StrSQL.AppendLine(" Z.JUR_LAST_TNK, ")
            StrSQL.AppendLine(" Z.MONTH_AVG_JUR_TNK, ")
            StrSQL.AppendLine(" Z.ZAIKO_JUR_TNK_NUKI, ")
            StrSQL.AppendLine(" Z.HGEN_JUR_TNK_NUKI ")
        Else
            StrSQL.AppendLine(" Z.SELL_BY_YMD, ")
            StrSQL.AppendLine(" Z.LOT_IN_YMD, ")
            StrSQL.AppendLine(" Z.LOT_GENTANKA_SUR, ")
            StrSQL.AppendLine(" Z.LOT_GENTANKA_JUR ")
            StrSQL.AppendLine(" ,Z.LOT_NO ")
            StrSQL.AppendLine(" ,Z.LOT_RENBAN ")
        End If

        Return StrSQL.ToString

    End Function
    ''' <summary>
    ''' 各種条件付加
    ''' </summary>
    ''' <param name="PO_SetWhere">SQL付加するWHERE条件群</param>
    ''' <returns>SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_Joken(ByVal PO_SetWhere() As enmWhere) As String
        ' Returns the optional WHERE fragments for the requested groups. Each condition ends in
        ' AND, so the caller must follow it with one more condition. A group is emitted when its
        ' enmWhere value or All is in the array, and within a group only non-empty criteria add a
        ' condition. Conditions name the aliases R31 and M52, so the calling query must expose
        ' both. Single quotes in the values are doubled before they go into literals.
        Dim StrSQL As New Text.StringBuilder
        ' The array is copied to a list only to use IndexOf. A value found anywhere counts, and
        ' duplicates change nothing.
        Dim lstWhere As New List(Of enmWhere)(PO_SetWhere)
        StrSQL.Length = 0
        With m_Joken
            '倉庫コード
            If lstWhere.IndexOf(enmWhere.Souko) <> -1 _
            Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                If .SoukoCd <> "" Then
                    StrSQL.AppendLine(" R31.SOUKO_CD = '" & Replace(.SoukoCd, "'", "''") & "' AND ")
                End If
            End If

            '品コード
            If lstWhere.IndexOf(enmWhere.Hin) <> -1 _
           Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                ' Inclusive item code range. Either bound may be given alone.
                If .HinCdFr <> "" Then StrSQL.AppendLine(" R31.HIN_CD >= '" & Replace(.HinCdFr, "'", "''") & "' AND ")
                If .HinCdTo <> "" Then StrSQL.AppendLine(" R31.HIN_CD <= '" & Replace(.HinCdTo, "'", "''") & "' AND ")
            End If

            'LOT【？】
            If lstWhere.IndexOf(enmWhere.LotAimai) <> -1 _
            Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                If .LotAimai <> "" Then
                    ' Partial match: the text may appear anywhere in LOT_NO. Only quotes are
                    ' escaped, so '%' or '_' in the input still act as LIKE wildcards.
                    StrSQL.AppendLine(" R31.LOT_NO LIKE '%" & Replace(.LotAimai, "'", "''") & "%' AND ")
                End If
            End If

            '品区分
            If lstWhere.IndexOf(enmWhere.HinKbn) <> -1 _
            Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                ' Each non-empty class code adds an equality test. Several codes combine with AND,
                ' so an item must match all of them.
                If .HinKbn1 <> "" Then StrSQL.AppendLine(" M52.HIN_KBN1 = '" & Replace(.HinKbn1, "'", "''") & "' AND  ")
                If .HinKbn2 <> "" Then StrSQL.AppendLine(" M52.HIN_KBN2 = '" & Replace(.HinKbn2, "'", "''") & "' AND  ")
                If .HinKbn3 <> "" Then StrSQL.AppendLine(" M52.HIN_KBN3 = '" & Replace(.HinKbn3, "'", "''") & "' AND  ")
                If .HinKbn4 <> "" Then StrSQL.AppendLine(" M52.HIN_KBN4 = '" & Replace(.HinKbn4, "'", "''") & "' AND  ")
                If .HinKbn5 <> "" Then StrSQL.AppendLine(" M52.HIN_KBN5 = '" & Replace(.HinKbn5, "'", "''") & "' AND  ")
            End If

            '商品分類
            If lstWhere.IndexOf(enmWhere.HinBnr) <> -1 _
            Or lstWhere.IndexOf(enmWhere.All) <> -1 Then
                ' Same pattern for the six classification codes.
                If .HinBnrCd1 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & Replace(.HinBnrCd1, "'", "''") & "' AND ")
                If .HinBnrCd2 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & Replace(.HinBnrCd2, "'", "''") & "' AND ")
                If .HinBnrCd3 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & Replace(.HinBnrCd3, "'", "''") & "' AND ")
                If .HinBnrCd4 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD4 = '" & Replace(.HinBnrCd4, "'", "''") & "' AND ")
                If .HinBnrCd5 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD5 = '" & Replace(.HinBnrCd5, "'", "''") & "' AND ")
                If .HinBnrCd6 <> "" Then StrSQL.AppendLine(" M52.HIN_BNR_CD6 = '" & Replace(.HinBnrCd6, "'", "''") & "' AND ")
            End If

        End With

        '条件設定
        Return StrSQL.ToString
    End Function
    ''' <summary>
    ''' 在庫表用商品分類別SQL取得
    ''' </summary>
    ''' <returns>SQL文字列</returns>
    ''' <remarks></remarks>
    Private Function SubMakeSql_LastSirTnk() As String
        ' Latest purchase unit price per item as of KikanTo. Step 1 takes each item's latest
        ' DEN_YMD among rows with DENKU_CD 110 or 120. Step 2 takes the highest DATA_NO on that
        ' date, and step 3 the highest SIR_LINE_NO within that DATA_NO. The outer query reads
        ' SIR_TNK_SUR and SIR_TNK_JUR from that R31 line and keeps it only if the D31 header for
        ' that DATA_NO has KEIJO_FL = 1.
        Dim StrSQL As New Text.StringBuilder
        ' Only the item code filters apply. Warehouse, lot and class criteria do not narrow the
        ' price search, and the price is joined to an item in every warehouse.
        Dim arrWhere() As enmWhere = {enmWhere.Hin} ' 検索対象項目

        StrSQL.Length = 0

        StrSQL.AppendLine(" --◆◆◆最終仕入単価算出用SQL ")
        StrSQL.AppendLine(" SELECT LT.*,R31.G_TANKA_FL,R31.SIR_TNK_SUR,R31.SIR_TNK_JUR FROM ")
        StrSQL.AppendLine(" ( ")

        StrSQL.AppendLine(" --③最大行No ")
        StrSQL.AppendLine(" SELECT ")
        StrSQL.AppendLine(" R31.HIN_CD,M2.MAX_DATA_NO,MAX(R31.SIR_LINE_NO) AS MAX_LINE_NO ")
        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" INNER JOIN ")
        StrSQL.AppendLine(" ( ")

        StrSQL.AppendLine(" --②最大データNo ")
        StrSQL.AppendLine(" SELECT  ")
        StrSQL.AppendLine(" R31.HIN_CD,M1.MAX_DEN_YMD,MAX(R31.DATA_NO) AS MAX_DATA_NO ")
        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" INNER JOIN  ")
        StrSQL.AppendLine(" ( ")

        StrSQL.AppendLine(" --①最大仕入日 ")
        StrSQL.AppendLine(" SELECT  ")
        StrSQL.AppendLine(" R31.HIN_CD,MAX(R31.DEN_YMD) AS MAX_DEN_YMD ")
        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        StrSQL.AppendLine(" WHERE  ")

        StrSQL.AppendLine(" R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")

        StrSQL.AppendLine(" R31.DENKU_CD IN('110','120') AND ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        StrSQL.AppendLine(" R31.KAISYA_CD='" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" GROUP BY  ")
        StrSQL.AppendLine(" R31.HIN_CD ")
        StrSQL.AppendLine(" )  AS M1 ON ")
        ' Each level joins R31 again and repeats the DENKU_CD, date and company tests. That way
        ' the MAX at the next level only considers purchase rows of the chosen date or document.
        StrSQL.AppendLine(" R31.DENKU_CD IN('110','120') AND ")
        StrSQL.AppendLine(" M1.HIN_CD=R31.HIN_CD AND ")
        StrSQL.AppendLine(" M1.MAX_DEN_YMD = R31.DEN_YMD AND  ")
        StrSQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" WHERE  ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))


        StrSQL.AppendLine(" R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine(" GROUP BY  ")
        StrSQL.AppendLine(" R31.HIN_CD,M1.MAX_DEN_YMD ")
        StrSQL.AppendLine(" ) AS M2 ON  ")
        StrSQL.AppendLine(" R31.DENKU_CD IN ('110','120') AND  ")
        StrSQL.AppendLine(" M2.HIN_CD = R31.HIN_CD AND ")
        StrSQL.AppendLine(" M2.MAX_DATA_NO = R31.DATA_NO AND ")
        StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" WHERE  ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        StrSQL.AppendLine(" R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine(" GROUP BY  ")
        StrSQL.AppendLine(" R31.HIN_CD,M2.MAX_DATA_NO ")
        StrSQL.AppendLine(" ) AS LT  ")
        StrSQL.AppendLine(" INNER JOIN D31_SIR_HD AS D31 ON ")
        StrSQL.AppendLine(" D31.DATA_NO = LT.MAX_DATA_NO AND ")
        StrSQL.AppendLine(" D31.KAISYA_CD ='" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" INNER JOIN R31_SOUKO_HIN AS R31 ON ")
        StrSQL.AppendLine(" R31.DENKU_CD IN ('110','120') AND ")
        StrSQL.AppendLine(" R31.DATA_NO=LT.MAX_DATA_NO AND ")
        StrSQL.AppendLine(" R31.SIR_LINE_NO=LT.MAX_LINE_NO AND ")
        StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" WHERE  ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        ' KEIJO_FL is tested only here, after the latest document has been chosen. When that
        ' header fails the test or is missing, the item gets no row, and SubMakeSql_LotFl_Normal's
        ' ISNULL makes its last purchase price 0.
        StrSQL.AppendLine(" D31.KEIJO_FL = 1 AND  ")
        StrSQL.AppendLine(" R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND R31.KAISYA_CD ='" & gstrKaiCd & "' ")
        StrSQL.AppendLine("  ")

        Return StrSQL.ToString
    End Function

#End Region

#Region "特殊条件SQL取得"

    ''' <summary>
    ''' Balance rows for non-lot items (LOT_FL = 0, LOT_RENBAN = 0). Sums SUR, JUR and ZEIOFF from
    ''' the stock start date through KikanTo and attaches every candidate unit price, so
    ''' SubMakeSql_ZanData can choose by method: the monthly average from M65 for the month derived
    ''' from KikanTo, the stock and standard prices from M52, and the last purchase price from
    ''' SubMakeSql_LastSirTnk. Lot-only columns are filled with '' or 0, so the row shape matches
    ''' SubMakeSql_LotFl_Lot for UNION ALL.
    ''' </summary>
    Private Function SubMakeSql_LotFl_Normal() As String

        Dim StrSQL As New Text.StringBuilder

        Dim Con_ZaiYm As String = ""            'CONV(期間　Toより年月取得)

        ' FK01_CalcMonSimYmd writes a value derived from KikanTo into Con_ZaiYm, and its first six
        ' characters become the M65.ZAIKO_YM key. Substring throws if the value is shorter than
        ' six characters; GetData's Try then catches it.
        Call FK01_CalcMonSimYmd(m_Joken.KikanTo, Con_ZaiYm)
        Con_ZaiYm = Con_ZaiYm.Substring(0, 6)

        '条件
        Dim arrWhere() As enmWhere = {enmWhere.All} ' 検索対象項目

        StrSQL.Length = 0
        '成型
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine(" --◆LOT区分＝通常の商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↓ ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" SELECT  ")
        StrSQL.AppendLine(" R31.KAISYA_CD, ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")

        StrSQL.AppendLine(" R31.HIN_CD, ")

        StrSQL.AppendLine(" '' AS LOT_NO, 0 AS LOT_RENBAN, ")

        StrSQL.AppendLine(" SUM(R31.SUR) AS SUR, ")
        StrSQL.AppendLine(" SUM(R31.JUR) AS JUR, ")
        StrSQL.AppendLine(" SUM(R31.ZEIOFF) AS ZEIOFF, ")
        StrSQL.AppendLine(" '' AS G_TANKA_FL, ")

        ' Any missing price (no M65 row for that month, no M52 row, no last purchase) becomes 0,
        ' which makes the matching balance amount in SubMakeSql_ZanData 0.
        StrSQL.AppendLine(" ISNULL(M65.SUR_ZAIKO_TANKA,0) AS MONTH_AVG_SUR_TNK, ")
        StrSQL.AppendLine(" ISNULL(M65.JUR_ZAIKO_TANKA,0) AS MONTH_AVG_JUR_TNK, ")
        StrSQL.AppendLine(" ISNULL(M52.ZAIKO_TNK_NUKI,0) AS ZAIKO_TNK_NUKI, ")
        StrSQL.AppendLine(" ISNULL(M52.ZAIKO_JUR_TNK_NUKI,0) AS ZAIKO_JUR_TNK_NUKI, ")
        StrSQL.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI,0) AS HGEN_TNK_NUKI, ")
        StrSQL.AppendLine(" ISNULL(M52.HGEN_JUR_TNK_NUKI,0) AS HGEN_JUR_TNK_NUKI, ")

        StrSQL.AppendLine(" ISNULL(LST_TNK.SIR_TNK_SUR,0) AS SUR_LAST_TNK, ")
        StrSQL.AppendLine(" ISNULL(LST_TNK.SIR_TNK_JUR,0) AS JUR_LAST_TNK, ")
        StrSQL.AppendLine(" '' AS SELL_BY_YMD, ")
        StrSQL.AppendLine(" '' AS LOT_IN_YMD, ")
        StrSQL.AppendLine(" 0 AS LOT_GENTANKA_SUR, ")
        StrSQL.AppendLine(" 0 AS LOT_GENTANKA_JUR ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" --在庫管理テーブル ")
        '1--月別平均単価
        StrSQL.AppendLine(" LEFT JOIN M65_HIN_ZAIKO_TNK AS M65 ON ")
        StrSQL.AppendLine(" M65.ZAIKO_YM = '" & Replace(Con_ZaiYm, "'", "''") & "' AND ")
        StrSQL.AppendLine(" M65.HIN_CD = R31.HIN_CD AND  ")
        StrSQL.AppendLine(" M65. KAISYA_CD = '" & gstrKaiCd & "' ")
        StrSQL.AppendLine(" --商品マスタ ")
        StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        StrSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
        StrSQL.AppendLine(" M52.KAISYA_CD = R31.KAISYA_CD ")
        StrSQL.AppendLine("  ")

        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" --最終仕入取得用 ")
        StrSQL.AppendLine(" LEFT JOIN( ")
        '2--最終仕入日取得
        StrSQL.AppendLine(SubMakeSql_LastSirTnk())
        StrSQL.AppendLine(" ) AS LST_TNK ON ")
        StrSQL.AppendLine(" LST_TNK.HIN_CD=R31.HIN_CD ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" WHERE  ")

        '在庫計上基準伝票日付存在時
        If gunyZAIKO_KJN = 0 Then
            ' The balance window runs from the stock start date through KikanTo inclusive, on the
            ' date basis set by gunyZAIKO_KJN.
            StrSQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.DEN_YMD < = '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
        Else
            '在庫計上基準入出庫日付存在時
            StrSQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.INOUT_YMD < = '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
        End If

        ' Non-lot rows only; lot items come from SubMakeSql_LotFl_Lot.
        StrSQL.AppendLine(" R31.LOT_RENBAN =0 AND ")
        StrSQL.AppendLine(" M52.ZAIKO_YOUHI =1 AND ")
        StrSQL.AppendLine(" M52.LOT_FL = 0 AND ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" GROUP BY  ")
        StrSQL.AppendLine(" R31.KAISYA_CD, ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")


        StrSQL.AppendLine(" R31.HIN_CD, ")

        ' The price columns are listed because they are selected without an aggregate.
        StrSQL.AppendLine(" M65.SUR_ZAIKO_TANKA,M65.JUR_ZAIKO_TANKA, ")
        StrSQL.AppendLine(" M52.ZAIKO_TNK_NUKI,M52.ZAIKO_JUR_TNK_NUKI, ")
        StrSQL.AppendLine(" M52.HGEN_TNK_NUKI,M52.HGEN_JUR_TNK_NUKI, ")
        StrSQL.AppendLine(" LST_TNK.SIR_TNK_SUR,LST_TNK.SIR_TNK_JUR ")

        StrSQL.AppendLine("  ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine(" --◆LOT区分＝通常の商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↑ ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        Return StrSQL.ToString

    End Function

    ''' <summary>
    ''' Balance rows for lot-managed items, one per key and lot. Sums SUR and JUR from the stock
    ''' start date through KikanTo, and values each R31 row at its lot's cost from R33 before
    ''' summing into ZEIOFF. Every non-lot price column is 0, so the shape matches
    ''' SubMakeSql_LotFl_Normal for UNION ALL.
    ''' </summary>
    Private Function SubMakeSql_LotFl_Lot() As String

        Dim StrSQL As New Text.StringBuilder

        Dim arrWhere() As enmWhere = {enmWhere.All} ' 検索対象項目


        StrSQL.Length = 0
        '成型
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine(" --◆LOT区分＝LOTの商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↓ ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine(" SELECT  ")
        StrSQL.AppendLine(" R31.KAISYA_CD, ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")


        StrSQL.AppendLine(" R31.HIN_CD, ")

        StrSQL.AppendLine(" R31.LOT_NO,R31.LOT_RENBAN, ")

        StrSQL.AppendLine(" SUM(R31.SUR) AS SUR, ")
        StrSQL.AppendLine(" SUM(R31.JUR) AS JUR, ")
        ' Per row: G_TANKA_FL 'P' uses quantity times LOT_GENTANKA_SUR, otherwise weight times
        ' LOT_GENTANKA_JUR, each rounded to a whole number. For example, SUR 3 at 98.7 gives
        ' ROUND(296.1,0) = 296. A row without an R33 match yields NULL, which SUM skips.
        StrSQL.AppendLine(" SUM(CASE R31.G_TANKA_FL WHEN 'P' THEN ROUND(R31.SUR * R33.LOT_GENTANKA_SUR,0) ELSE ROUND(R31.JUR * R33.LOT_GENTANKA_JUR,0) END)  AS ZEIOFF, ")
        ' G_TANKA_FL is selected and grouped, so a lot whose rows carry different flags yields one
        ' row per flag.
        StrSQL.AppendLine(" R31.G_TANKA_FL, ")
        StrSQL.AppendLine(" 0 AS MONTH_AVG_SUR_TNK, ")
        StrSQL.AppendLine(" 0 AS MONTH_AVG_JUR_TNK, ")
        StrSQL.AppendLine(" 0 AS ZAIKO_TNK_NUKI, ")
        StrSQL.AppendLine(" 0 AS ZAIKO_JUR_TNK_NUKI, ")
        StrSQL.AppendLine(" 0 AS HGEN_TNK_NUKI, ")
        StrSQL.AppendLine(" 0 AS HGEN_JUR_TNK_NUKI, ")

        StrSQL.AppendLine(" 0 AS SUR_LAST_TNK, ")
        StrSQL.AppendLine(" 0 AS JUR_LAST_TNK, ")
        StrSQL.AppendLine(" ISNULL(R33.SELL_BY_YMD,'') AS SELL_BY_YMD, ")
        StrSQL.AppendLine(" ISNULL(R33.LOT_IN_YMD,'') AS LOT_IN_YMD, ")
        StrSQL.AppendLine(" R33.LOT_GENTANKA_SUR, ")
        StrSQL.AppendLine(" R33.LOT_GENTANKA_JUR ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" FROM R31_SOUKO_HIN AS R31 ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" --商品マスタ ")
        StrSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        StrSQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND  ")
        StrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" --ロット管理テーブル ")
        StrSQL.AppendLine(" LEFT JOIN R33_LOT AS R33 ON ")
        ' R33 is matched by lot serial and company only, independent of item and warehouse.
        StrSQL.AppendLine(" R33.LOT_RENBAN = R31.LOT_RENBAN AND  ")

        StrSQL.AppendLine(" R33.KAISYA_CD = '" & gstrKaiCd & "' ")


        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" WHERE  ")
        '在庫計上基準伝票日付存在時
        If gunyZAIKO_KJN = 0 Then
            StrSQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND  ")
        Else
            '在庫計上基準入出庫日付存在時
            StrSQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND R31.INOUT_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND  ")
        End If

        ' Lot rows only, from lot-managed, stock-managed items.
        StrSQL.AppendLine(" R31.LOT_RENBAN <> 0 AND ")
        StrSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND M52.LOT_FL = 1 AND ")

        '条件付加
        StrSQL.AppendLine(SubMakeSql_Joken(arrWhere))

        StrSQL.AppendLine(" R31.KAISYA_CD ='" & gstrKaiCd & "' ")

        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" GROUP BY  ")
        StrSQL.AppendLine(" R31.KAISYA_CD, ")

        If m_Joken.KaiPage_Souko = 1 Then StrSQL.AppendLine(" R31.SOUKO_CD, ")


        StrSQL.AppendLine(" R31.HIN_CD, ")

        StrSQL.AppendLine(" R31.LOT_NO,R31.LOT_RENBAN, ")

        StrSQL.AppendLine(" R31.G_TANKA_FL, ")
        StrSQL.AppendLine(" R33.SELL_BY_YMD, ")
        StrSQL.AppendLine(" R33.LOT_IN_YMD, ")
        StrSQL.AppendLine(" R33.LOT_GENTANKA_SUR, ")
        StrSQL.AppendLine(" R33.LOT_GENTANKA_JUR, ")
        StrSQL.AppendLine(" M52.HIN_RM ")

        StrSQL.AppendLine("  ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        StrSQL.AppendLine(" --◆LOT区分＝LOTの商品のみのデータ　　　　　　　　　　　　　　　　　　　　　　↑ ")
        StrSQL.AppendLine(" -------------------------------------------------------------------------------- ")
        Return StrSQL.ToString

    End Function

#End Region

End Module
