''' <summary>
''' Builds and runs the SQL behind the planned-stock list, driven by the shared
''' MDL_LZ16_Main.m_Joken criteria. Each Get function assembles the SQL text in a StringBuilder and
''' fills the caller's DataSet through gcnnMain.ExecuteAdapter. It returns 0 on success, or -255
''' with PO_ErrMsg set. GetData_AllSoukoZaiko also returns its unordered query in PO_SQL, which
''' GetKaiPageData can wrap to list the distinct page-break keys. SubMakeSql_Joken renders the item
''' filters as fragments that each end in AND, so every caller closes the WHERE clause with a
''' KAISYA_CD condition.
''' </summary>
Module StockListConditions

    '---------------------------------------------
    '引数構造体
    '---------------------------------------------
    Public Structure Joken
        ''' <summary>
        ''' Up to three warehouse codes; each builder joins the non-empty ones into one IN list.
        ''' </summary>
        Public SoukoCd1 As String
        Public SoukoCd2 As String
        Public SoukoCd3 As String
        ''' <summary>
        ''' The builders compare this with 1: at 1 they group and join per warehouse and add
        ''' SOUKO_CD columns, and any other value gives one row per item for the company.
        ''' </summary>
        Public KaiPage_Souko As Integer
        ''' <summary>品番（From）</summary>
        Public HinCdFr As String
        ''' <summary>品番（To）</summary>
        Public HinCdTo As String
        ''' <summary>品区分01</summary>
        Public HinBnrCd1 As String
        ''' <summary>品区分02</summary>
        Public HinBnrCd2 As String
        ''' <summary>品区分03</summary>
        Public HinBnrCd3 As String
        ''' <summary>品区分04</summary>
        Public HinBnrCd4 As String
        ''' <summary>品区分05</summary>
        Public HinBnrCd5 As String
        ''' <summary>品区分06</summary>
        Public HinBnrCd6 As String
        ''' <summary>
        ''' Inclusive supplier-code range on SIRSK_CD; either end may be left empty to keep it open.
        ''' </summary>
        Public SirskCdFr As String
        Public SirskCdTo As String
        ''' <summary>
        ''' Exact-match item classification filters on HIN_KBN1 to HIN_KBN5.
        ''' </summary>
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        ''' <summary>要発注足数 ゼロは除外</summary>
        Public Jogai_KafusokuZero As Boolean

        ''' <summary>
        ''' Resets every criterion so that no optional filter is emitted and per-warehouse grouping
        ''' is off.
        ''' </summary>
        Public Sub Initialize()
            SoukoCd1 = ""
            SoukoCd2 = ""
            SoukoCd3 = ""
            KaiPage_Souko = 0
            HinCdFr = ""
            HinCdTo = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""
            SirskCdFr = ""
            SirskCdTo = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            Jogai_KafusokuZero = False
        End Sub
    End Structure

    ''' <summary>
    ''' Selects which filter groups SubMakeSql_Joken emits; All turns on every group, and Souko has
    ''' no branch there because warehouses are filtered by each caller through its own IN list.
    ''' </summary>
    Private Enum enmWhere
        All = -1
        Souko = 0
        Hin
        HinKbn
        HinBnr
        SirskCd
    End Enum

    ''' <summary>
    ''' 抽出データ（左）の情報を返す
    ''' </summary>
    ''' <param name="PI_MainSQL"></param>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0=正常 0以外=異常 -255=SYSTEM_ERROR</returns>
    Public Function GetKaiPageData(ByVal PI_MainSQL As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New Text.StringBuilder
        Dim intRtn As Integer = -255
        Dim intIdx As Integer
        Dim strFields As String = ""

        Try
            PO_ErrMsg = ""

            '抽出項目
            strFields = "KAISYA_CD"
            intIdx += 1
            ' The Integer converts to Boolean here, so any nonzero value adds the warehouse
            ' columns.
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko Then
                strFields &= ",SOUKO_CD,SOUKO_RM"
            End If

            strSQL.Length = 0
            strSQL.AppendLine(" SELECT DISTINCT " & strFields & " FROM (")
            strSQL.AppendLine(PI_MainSQL)
            strSQL.AppendLine(" ) AS G ")
            strSQL.AppendLine(" ORDER BY " & strFields)

            ' A negative result from ExecuteAdapter counts as failure and leaves intRtn at -255.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "改ページ用データの取得に失敗しました"
                GoTo Exit_Function
            End If

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 is this function, so the message names this module and function.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        End Try

Exit_Function:
        Return intRtn

    End Function

    ''' <summary>
    ''' 適正在庫　発注残　受注残
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetData_Tekisei_HtuZan_JyuZan(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        'SQL
        Dim strSQL As New System.Text.StringBuilder

        Dim enmWheres() As enmWhere = New enmWhere() {
            enmWhere.All
        }

        Dim strSouko As String = ""

        Try
            PO_ErrMsg = ""

            '倉庫の抽出条件 ‘11’,’22’という形にする
            If m_Joken.SoukoCd1 <> "" Then strSouko = "'" & EscapeSqlText(m_Joken.SoukoCd1) & "'"
            If m_Joken.SoukoCd2 <> "" Then strSouko &= ", '" & EscapeSqlText(m_Joken.SoukoCd2) & "'"
            If m_Joken.SoukoCd3 <> "" Then strSouko &= ", '" & EscapeSqlText(m_Joken.SoukoCd3) & "'"

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M52.HIN_CD AS HIN_CD, ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine(" M50.SOUKO_CD AS SOUKO_CD, ")
            End If
            strSQL.AppendLine(" ISNULL(M53_SUM.TEKISEI_ZAI_SUM,0) AS TEKISEI_SUR, ")
            strSQL.AppendLine(" ISNULL(HZN.HZAN_SUR,0) AS HZAN_SUR, ")
            strSQL.AppendLine(" ISNULL(JZN.JZAN_SUR,0) AS JZAN_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("(SELECT ")
            strSQL.AppendLine(" HIN_CD ")
            strSQL.AppendLine(" FROM M52_HIN ")
            strSQL.AppendLine(" WHERE ")

            ' The fragment always ends in AND, so the KAISYA_CD line below is required to finish
            ' the WHERE clause.
            strSQL.AppendLine(SubMakeSql_Joken(enmWheres))

            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS M52 ")

            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                '倉庫を指定している場合は、全倉庫を結合
                strSQL.AppendLine(" LEFT JOIN ")
                strSQL.AppendLine(" (SELECT ")
                strSQL.AppendLine("   SOUKO_CD, ")
                strSQL.AppendLine("   SOUKO_RM, ")
                strSQL.AppendLine("   KAISYA_CD ")
                strSQL.AppendLine("  FROM ")
                strSQL.AppendLine("   M50_SOUKO ")
                strSQL.AppendLine(" ) AS M50 ON ")
                strSQL.AppendLine("   M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            '適正在庫の取得（倉庫別）
            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine(" (  ")
            strSQL.AppendLine(" SELECT ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine(" SOUKO_CD, ")
            End If
            strSQL.AppendLine(" HIN_CD, SUM(TEKISEI_ZAI) AS TEKISEI_ZAI_SUM ")
            strSQL.AppendLine(" FROM M53_SOUKO_HIN ")
            strSQL.AppendLine(" WHERE ")
            '倉庫の集計条件
            If strSouko <> "" Then
                strSQL.AppendLine(" SOUKO_CD IN (" & strSouko & ") AND ")
            End If
            strSQL.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "'")
            strSQL.AppendLine(" GROUP BY ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine(" SOUKO_CD, ")
            End If
            strSQL.AppendLine(" HIN_CD ) AS M53_SUM ON  ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine(" M53_SUM.SOUKO_CD = M50.SOUKO_CD AND ")
            End If
            strSQL.AppendLine(" M53_SUM.HIN_CD = M52.HIN_CD ")


            '発注残
            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine(" (  ")
            strSQL.AppendLine(" SELECT ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("  HB.SOUKO_CD, ")
            End If
            strSQL.AppendLine("  HB.HIN_CD, ")
            ' Open purchase quantity is ordered quantity minus received quantity. Example: a line
            ' for 100 with receipts of 30 and 20 gives 100 - 50 = 50.
            strSQL.AppendLine("  ISNULL(SUM(HB.SUR), 0) - ISNULL(SUM(D23.SIR_SUR), 0) AS HZAN_SUR ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D21_HTU_HD AS HH ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            strSQL.AppendLine("   HH.KAISYA_CD = HB.KAISYA_CD AND ")
            strSQL.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("   HH.HDATA_NO = HB.HDATA_NO ")
            '仕入実績
            strSQL.AppendLine(" LEFT JOIN ( ")
            ' Receipts are pre-summed per order line so that each line joins at most one row;
            ' otherwise HB.SUR would be counted once per receipt.
            strSQL.AppendLine("  SELECT KAISYA_CD, HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR ")
            strSQL.AppendLine("  FROM D23_HTU_NYUUKA ")
            strSQL.AppendLine("  GROUP BY  KAISYA_CD, HDATA_NO, HMEI_SEQ) AS D23 ON ")
            strSQL.AppendLine("   HB.KAISYA_CD = D23.KAISYA_CD AND ")
            strSQL.AppendLine("   D23.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("   D23.HDATA_NO = HB.HDATA_NO AND ")
            strSQL.AppendLine("   D23.HMEI_SEQ = HB.HMEI_SEQ  ")
            strSQL.AppendLine(" WHERE ")
            ' Only lines outside these slip codes and with NYUUKA_FL other than 1 count toward the
            ' open quantity.
            strSQL.AppendLine("  HB.DENKU_CD NOT IN ('012', '022', '032') AND ")
            strSQL.AppendLine("  HB.NYUUKA_FL <> " & 1 & " AND ")
            '倉庫の集計条件
            If strSouko <> "" Then
                strSQL.AppendLine(" HB.SOUKO_CD IN (" & strSouko & ") AND ")
            End If
            strSQL.AppendLine("  HH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("  HB.SOUKO_CD, ")
            End If
            strSQL.AppendLine("  HB.HIN_CD ")
            strSQL.AppendLine(" ) AS HZN ON   ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("  HZN.SOUKO_CD = M50.SOUKO_CD AND ")
            End If
            strSQL.AppendLine("  HZN.HIN_CD = M52.HIN_CD  ")

            '受注残
            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine(" (  ")
            strSQL.AppendLine(" SELECT ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("  JB.SOUKO_CD, ")
            End If
            strSQL.AppendLine("  JB.HIN_CD, ")
            ' Same pattern as the purchase side: ordered quantity minus shipped quantity, with
            ' shipments pre-summed per order line in D08 so that JB.SUR is not duplicated.
            strSQL.AppendLine("  ISNULL(SUM(JB.SUR), 0) - ISNULL(SUM(D08.URI_SUR), 0) AS JZAN_SUR ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D06_JYU_HD AS JH ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            strSQL.AppendLine("   JH.KAISYA_CD = JB.KAISYA_CD AND ")
            strSQL.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("   JH.JDATA_NO = JB.JDATA_NO ")
            strSQL.AppendLine(" LEFT JOIN ( ")
            '受注データの実績を取得
            strSQL.AppendLine("  SELECT KAISYA_CD, JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR ")
            strSQL.AppendLine("  FROM D08_JYU_SYUKKA ")
            strSQL.AppendLine("  GROUP BY KAISYA_CD, JDATA_NO, JMEI_SEQ) AS D08 ON ")
            strSQL.AppendLine("   JB.KAISYA_CD = D08.KAISYA_CD AND ")
            strSQL.AppendLine("   D08.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            strSQL.AppendLine("   D08.JDATA_NO = JB.JDATA_NO AND ")
            strSQL.AppendLine("   D08.JMEI_SEQ = JB.JMEI_SEQ  ")
            strSQL.AppendLine(" WHERE ")
            ' Only lines outside these slip codes and with SYUKKA_FL other than 1 count toward the
            ' open quantity.
            strSQL.AppendLine("  JB.DENKU_CD NOT IN ('412', '422', '432') AND ")
            strSQL.AppendLine("  JB.SYUKKA_FL <> " & 1 & " AND ")
            '倉庫の集計条件
            If strSouko <> "" Then
                strSQL.AppendLine(" JB.SOUKO_CD IN (" & strSouko & ") AND ")
            End If
            strSQL.AppendLine(" JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine(" JB.SOUKO_CD, ")
            End If
            strSQL.AppendLine(" JB.HIN_CD ")
            strSQL.AppendLine(" ) AS JZN ON   ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("  JZN.SOUKO_CD = M50.SOUKO_CD AND ")
            End If
            strSQL.AppendLine("  JZN.HIN_CD = M52.HIN_CD  ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "JyuHtuZan") < 0 Then
                PO_ErrMsg = "商品別在庫、受注、発注残データの取得に失敗しました。"
                GoTo Exit_Function
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        End Try

Exit_Function:
        Return intRtn

    End Function


    ''' <summary>
    ''' 全倉庫の在庫と会社単位で改ページの場合の抽出データ（右）
    ''' PageDiv用として作成する
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_SQL"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetData_AllSoukoZaiko(ByRef PO_ds As DataSet, ByRef PO_SQL As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        'SQL
        Dim strSQL As New System.Text.StringBuilder

        Dim enmWheres() As enmWhere = New enmWhere() {
            enmWhere.All
        }

        Dim strSouko As String = ""

        Try
            PO_ErrMsg = ""

            '倉庫の抽出条件 ‘11’,’22’という形にする
            If m_Joken.SoukoCd1 <> "" Then strSouko = "'" & EscapeSqlText(m_Joken.SoukoCd1) & "'"
            If m_Joken.SoukoCd2 <> "" Then strSouko &= ", '" & EscapeSqlText(m_Joken.SoukoCd2) & "'"
            If m_Joken.SoukoCd3 <> "" Then strSouko &= ", '" & EscapeSqlText(m_Joken.SoukoCd3) & "'"

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("M52.KAISYA_CD, ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("S.SOUKO_CD, ")
                strSQL.AppendLine("S.SOUKO_RM, ")
            End If
            strSQL.AppendLine("M52.HIN_CD, ")
            strSQL.AppendLine("M52.HIN_NM, ")
            ' A missing supplier or stock row yields '' and 0 instead of NULL.
            strSQL.AppendLine("IsNull(M42.SIRSK_RM, '') AS SIRSK_RM, ")
            strSQL.AppendLine("IsNull(S.RUI_SUR, 0) AS SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("M52_HIN AS M52 ")
            strSQL.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON")
            strSQL.AppendLine("M52.SIRSK_CD = M42.SIRSK_CD AND M42.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN ( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("HIN.HIN_CD, ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("M50.SOUKO_CD, ")
                strSQL.AppendLine("M50.SOUKO_RM, ")
            End If
            strSQL.AppendLine("SUM(R31.RUI_SUR) AS RUI_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("(SELECT HIN_CD ")
            strSQL.AppendLine(" FROM M52_HIN ")
            strSQL.AppendLine(" WHERE ")
            ' Applies the same item filters inside the subquery, so that stock is summed only for
            ' items the outer query also keeps.
            strSQL.AppendLine(SubMakeSql_Joken(enmWheres))
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS HIN ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("LEFT JOIN ( ")
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine("SOUKO_CD, ")
                strSQL.AppendLine("SOUKO_RM, ")
                strSQL.AppendLine("KAISYA_CD ")
                strSQL.AppendLine("FROM ")
                strSQL.AppendLine("M50_SOUKO ")
                ' Here the warehouse selection is in the ON clause, so each item is repeated only
                ' for the selected warehouses, or for every warehouse of the company when none is
                ' chosen.
                strSQL.AppendLine(") AS M50 ON ")
                '倉庫が指定された場合
                If strSouko <> "" Then
                    strSQL.AppendLine(" M50.SOUKO_CD IN (" & strSouko & ") AND ")
                End If
                strSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            strSQL.AppendLine("LEFT JOIN ( ")
            strSQL.AppendLine("SELECT ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("SOUKO_CD, ")
            End If
            strSQL.AppendLine("HIN_CD, ")
            strSQL.AppendLine("SUM(SUR) AS RUI_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("R31_SOUKO_HIN ")
            strSQL.AppendLine("WHERE ")
            ' The stock-basis setting chooses the date column: INOUT_YMD for HaitYmd, otherwise
            ' DEN_YMD. Either way the sum takes carry-over rows (empty DEN_BNR_CD and DATA_NO 0)
            ' dated exactly on the start date, plus slip rows dated after it, giving the carried
            ' balance plus later movements.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                '入庫日が優先の場合は、入庫日で繰越レコードも見る
                strSQL.AppendLine(" ((DEN_BNR_CD = '' AND DATA_NO = 0 AND ")
                strSQL.AppendLine("  INOUT_YMD = '" & gunyZAIKO_KAISI_YMD & "') OR ")
                strSQL.AppendLine(" (DEN_BNR_CD <> '' AND DATA_NO <> 0  AND ")
                strSQL.AppendLine("  INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "')) AND ")
            Else
                strSQL.AppendLine(" ((DEN_BNR_CD = '' AND DATA_NO = 0 AND ")
                strSQL.AppendLine("  DEN_YMD = '" & gunyZAIKO_KAISI_YMD & "') OR ")
                strSQL.AppendLine(" (DEN_BNR_CD <> '' AND DATA_NO <> 0  AND ")
                strSQL.AppendLine("  DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "')) AND ")
            End If
            '倉庫の集計条件
            If strSouko <> "" Then
                strSQL.AppendLine(" SOUKO_CD IN (" & strSouko & ") AND ")
            End If
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY  ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("SOUKO_CD, ")
            End If
            strSQL.AppendLine("HIN_CD ")
            strSQL.AppendLine(") AS R31 ON ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("R31.SOUKO_CD = M50.SOUKO_CD AND ")
            End If
            strSQL.AppendLine("R31.HIN_CD = HIN.HIN_CD ")
            ' Re-sums R31 per item, or per item and warehouse, so the subquery returns at most one
            ' row for each key the outer join uses.
            strSQL.AppendLine("GROUP BY  ")
            If MDL_LZ16_Main.m_Joken.KaiPage_Souko = 1 Then
                strSQL.AppendLine("M50.SOUKO_CD, ")
                strSQL.AppendLine("M50.SOUKO_RM, ")
            End If
            strSQL.AppendLine("HIN.HIN_CD ")
            strSQL.AppendLine(") AS S ON ")
            ' S is joined on HIN_CD alone, so with warehouse paging the outer result has one row
            ' per item per warehouse row in S.
            strSQL.AppendLine("S.HIN_CD = M52.HIN_CD ")
            strSQL.AppendLine("WHERE ")
            ' The M52. prefix is needed because M42 also has SIRSK_CD and KAISYA_CD, and
            ' unprefixed names would be ambiguous in this join.
            strSQL.AppendLine(SubMakeSql_Joken(enmWheres, "M52."))
            strSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' Captured before ORDER BY is appended, because GetKaiPageData nests this text as a
            ' derived table.
            PO_SQL = strSQL.ToString

            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine("HIN_CD ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "AllSoukoZaiko") < 0 Then
                PO_ErrMsg = "予定在庫一覧データの読み込みに失敗しました（全倉庫在庫）"
                GoTo Exit_Function
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        End Try

Exit_Function:
        Return intRtn

    End Function


    ''' <summary>
    ''' 条件を設定
    ''' </summary>
    ''' <param name="PO_SetWhere"></param>
    ''' <param name="PI_Prefix"></param>
    ''' <returns></returns>
    Private Function SubMakeSql_Joken(ByVal PO_SetWhere As enmWhere(), Optional ByVal PI_Prefix As String = "") As String

        'SQL
        Dim strSQL As New System.Text.StringBuilder

        ' Copied into a List for IndexOf, where -1 means the group was not requested.
        Dim alstWhere As New List(Of enmWhere)(PO_SetWhere)

        With m_Joken

            strSQL.Length = 0

            '品番の設定
            If alstWhere.IndexOf(enmWhere.Hin) <> -1 Or alstWhere.IndexOf(enmWhere.All) <> -1 Then
                If m_Joken.HinCdFr <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_CD >= '" & EscapeSqlText(m_Joken.HinCdFr) & "' AND ")
                End If
                If m_Joken.HinCdTo <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_CD <= '" & EscapeSqlText(m_Joken.HinCdTo) & "' AND ")
                End If
            End If

            ' Emitted regardless of the requested groups, so the result is never empty and always
            ' restricts rows to ZAIKO_YOUHI = 1.
            strSQL.AppendLine(" " & PI_Prefix & "ZAIKO_YOUHI = " & 1 & " AND ")

            '品区分の設定
            If alstWhere.IndexOf(enmWhere.HinBnr) <> -1 Or alstWhere.IndexOf(enmWhere.All) <> -1 Then
                If m_Joken.HinBnrCd1 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD1 = '" & EscapeSqlText(m_Joken.HinBnrCd1) & "' AND ")
                End If
                If m_Joken.HinBnrCd2 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD2 = '" & EscapeSqlText(m_Joken.HinBnrCd2) & "' AND ")
                End If
                If m_Joken.HinBnrCd3 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD3 = '" & EscapeSqlText(m_Joken.HinBnrCd3) & "' AND ")
                End If
                If m_Joken.HinBnrCd4 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD4 = '" & EscapeSqlText(m_Joken.HinBnrCd4) & "' AND ")
                End If
                If m_Joken.HinBnrCd5 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD5 = '" & EscapeSqlText(m_Joken.HinBnrCd5) & "' AND ")
                End If
                If m_Joken.HinBnrCd6 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_BNR_CD6 = '" & EscapeSqlText(m_Joken.HinBnrCd6) & "' AND ")
                End If
            End If

            '仕入先の設定
            If alstWhere.IndexOf(enmWhere.SirskCd) <> -1 Or alstWhere.IndexOf(enmWhere.All) <> -1 Then
                If m_Joken.SirskCdFr <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "SIRSK_CD >= '" & EscapeSqlText(m_Joken.SirskCdFr) & "' AND ")
                End If
                If m_Joken.SirskCdTo <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "SIRSK_CD <= '" & EscapeSqlText(m_Joken.SirskCdTo) & "' AND ")
                End If
            End If

            '品区分の設定
            If alstWhere.IndexOf(enmWhere.HinKbn) <> -1 Or alstWhere.IndexOf(enmWhere.All) <> -1 Then
                If m_Joken.HinKbn1 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_KBN1 = '" & EscapeSqlText(m_Joken.HinKbn1) & "' AND ")
                End If
                If m_Joken.HinKbn2 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_KBN2 = '" & EscapeSqlText(m_Joken.HinKbn2) & "' AND ")
                End If
                If m_Joken.HinKbn3 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_KBN3 = '" & EscapeSqlText(m_Joken.HinKbn3) & "' AND ")
                End If
                If m_Joken.HinKbn4 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_KBN4 = '" & EscapeSqlText(m_Joken.HinKbn4) & "' AND ")
                End If
                If m_Joken.HinKbn5 <> "" Then
                    strSQL.AppendLine(" " & PI_Prefix & "HIN_KBN5 = '" & EscapeSqlText(m_Joken.HinKbn5) & "' AND ")
                End If
            End If

        End With

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    Private Function EscapeSqlText(ByVal PI_Value As String) As String
        ' Doubles each single quote so a value stays inside its SQL literal; for example, A'B
        ' becomes A''B.
        Return Replace(PI_Value, "'", "''")
    End Function


End Module
