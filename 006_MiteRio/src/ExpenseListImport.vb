''' <summary>
''' Builds and runs the import-expense list query and returns its rows with a grand-total row
''' appended. The Joken structure holds the search conditions; the shared m_Joken instance of it is
''' read by SubMakeSql to add optional WHERE clauses and choose the ORDER BY. GetData calls
''' SubMakeSql, fills the DataSet, sums five amount columns over the detail rows and appends one
''' total row. MakeHaifuSumSQL supplies three pre-aggregated subqueries, one per cost category, and
''' EscapeSql doubles single quotes in every string value placed in the SQL.
''' </summary>
Module ExpenseListImport
    Structure Joken
        Public Tyohyo As PrintOrderKind
        Public KikanFr As String            '期間From
        Public KikanTo As String            '期間To
        Public SirskCd As String            '仕入先コード
        Public SoukoCd As String            '倉庫コード
        Public HinCdTo As String            '品目コードto
        Public HinCdFr As String            '品目コードfrom
        Public chkHaifu_Sumi As Boolean     '配賦済み
        Public chkHaifu_Mi As Boolean       '配賦未
        Public JigyouCd As String           '事業所コード
        '--------------------------------------
        '　概　要：初期化
        '  備　考：
        '--------------------------------------
        Public Sub Initialize()
            ' Both allocation checkboxes default to True, which leaves the allocation status
            ' unfiltered. JigyouCd starts as the login office only when the FK01 setting selects
            ' that behaviour; otherwise it stays empty and SubMakeSql adds no office condition.
            Tyohyo = PrintOrderKind.DenYmd
            KikanFr = ""
            KikanTo = ""
            SirskCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            chkHaifu_Sumi = True
            chkHaifu_Mi = True
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
        End Sub
    End Structure
    '帳表区分
    Enum PrintOrderKind
        DenYmd = 0
        DenNo = 1
        SirskCd = 2
    End Enum
    '************************************************************************************
    '　関数名：
    '　機能説明：データ読込
    '　備　考：
    '************************************************************************************
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim c_strSQL As New System.Text.StringBuilder
        ' -255 is the failure result; every Exit Try taken before a success assignment returns it,
        ' with PO_ErrMsg set.
        GetData = -255
        Dim strWk As String
        Dim decWkSUM_ZEIOFF As Decimal
        Dim decWkSUM_KANZEI As Decimal
        Dim decWkSUM_SYOKEIHI As Decimal
        Dim decWkSUM_SONOTA As Decimal
        Dim decWkSUM_HAIFU_KIN As Decimal
        decWkSUM_ZEIOFF = 0
        decWkSUM_KANZEI = 0
        decWkSUM_SYOKEIHI = 0
        decWkSUM_SONOTA = 0
        decWkSUM_HAIFU_KIN = 0
        Try
            PO_ErrMsg = ""
            'SQL作成
            c_strSQL.Append(SubMakeSql(PO_ErrMsg))
            If PO_ErrMsg <> "" Then Exit Try
            'データ取出
            If FK01.gcnnMain.ExecuteAdapter(c_strSQL.ToString, PO_ds, "輸入経費リスト") < 0 Then
                PO_ErrMsg = "輸入経費リストの読み込みに失敗しました"
                Exit Try
            End If
            'データが無い場合
            If PO_ds.Tables(0).Rows.Count = 0 Then
                ' An empty result returns success without a total row, so callers must handle a
                ' table with zero rows.
                GetData = 0
                Exit Try
            End If
            '合計行の作成
            For i As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1
                With PO_ds.Tables(0).Rows(i)
                    ' The SQL wraps each of these columns in IsNull(...,0), so CType does not meet
                    ' DBNull here. Example: ZEIOFF values 100 and 250 give a total of 350.
                    decWkSUM_ZEIOFF = decWkSUM_ZEIOFF + CType(.Item("ZEIOFF"), Decimal)
                    decWkSUM_KANZEI = decWkSUM_KANZEI + CType(.Item("KANZEI"), Decimal)
                    decWkSUM_SYOKEIHI = decWkSUM_SYOKEIHI + CType(.Item("SYOKEIHI"), Decimal)
                    decWkSUM_SONOTA = decWkSUM_SONOTA + CType(.Item("SONOTA"), Decimal)
                    decWkSUM_HAIFU_KIN = decWkSUM_HAIFU_KIN + CType(.Item("HAIFU_KIN"), Decimal)
                End With
            Next
            Dim drNew As DataRow = PO_ds.Tables(0).NewRow()
            With drNew
                For i As Integer = 0 To PO_ds.Tables(0).Columns.Count - 1
                    strWk = PO_ds.Tables(0).Columns(i).GetType.ToString
                    If strWk = "" Then .Item(i) = 0
                Next
                ' Detail rows carry GOKEI_ROW 0 from the SQL; 1 marks this appended row as the
                ' total.
                .Item("GOKEI_ROW") = 1
                .Item("HIN_NM1") = "＊ " & FK01.gstrKaiRyk & " 計 ＊"
                .Item("ZEIOFF") = decWkSUM_ZEIOFF
                .Item("KANZEI") = decWkSUM_KANZEI
                .Item("SYOKEIHI") = decWkSUM_SYOKEIHI
                .Item("SONOTA") = decWkSUM_SONOTA
                .Item("HAIFU_KIN") = decWkSUM_HAIFU_KIN
                ' The total row is added after the loop, so it is always last and is not counted
                ' in its own sums.
                PO_ds.Tables(0).Rows.Add(drNew)
            End With
            GetData = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a StackTrace built here is GetData itself, so the message names this
            ' module and GetData.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function
    '************************************************************************************
    '　関数名：SubMakeSql
    '　機能説明: SELECT文取得
    '            【引数】
    '            第１引数(string型) PO_ErrMsg   ：エラーメッセージ
    '    　　　　【戻り値】
    '　　　　　　SELECT文
    '************************************************************************************
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String
        Dim strSQL As New System.Text.StringBuilder
        strSQL.Length = 0
        ' GOKEI_ROW is selected as a constant 0 so the total row that GetData adds can be told
        ' apart by the same column.
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" 0 AS GOKEI_ROW, ")
        strSQL.AppendLine(" H.DATA_NO, ")
        strSQL.AppendLine(" H.DEN_YMD, ")
        strSQL.AppendLine(" H.DEN_NO, ")
        strSQL.AppendLine(" H.SIRSK_CD, ")
        strSQL.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")
        strSQL.AppendLine(" IsNull(B.HIN_NM1, '') AS HIN_NM1, ")
        strSQL.AppendLine(" IsNull(B.KIKAKU, '') AS KIKAKU, ")
        strSQL.AppendLine(" IsNull(B.LOT_NO, '') AS LOT_NO, ")
        strSQL.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")
        strSQL.AppendLine(" IsNull(B.JUR, 0) AS JUR, ")
        strSQL.AppendLine(" IsNull(B.G_TANKA_FL, '') AS G_TANKA_FL, ")
        strSQL.AppendLine(" IsNull(B.HAIFU_TANKA, 0) AS HAIFU_TANKA, ")
        strSQL.AppendLine(" IsNull(B.JUR_HAIFU_TANKA, 0) AS JUR_HAIFU_TANKA, ")
        strSQL.AppendLine(" IsNull(B.ZEIOFF, 0) AS ZEIOFF, ")
        ' Each category amount comes from its own grouped subquery. Joining the sums instead of
        ' the raw D34_HAIFU rows keeps one result row per detail line.
        strSQL.AppendLine(" IsNull(KANEI_SUM.HAIFU_KIN, 0) AS KANZEI, ")
        strSQL.AppendLine(" IsNull(KEIHI_SUM.HAIFU_KIN, 0) AS SYOKEIHI, ")
        strSQL.AppendLine(" IsNull(SONOTA_SUM.HAIFU_KIN, 0) AS SONOTA, ")
        strSQL.AppendLine(" IsNull(B.HAIFU_KIN, 0) AS HAIFU_KIN, ")
        strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM ")

        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D31_SIR_HD AS H ")

        strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS B ON ")
        strSQL.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")

        strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        strSQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")

        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "'")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("(" & MakeHaifuSumSQL(FKDef.genmTradeCostFl.Kanzei))
        strSQL.AppendLine(" ) AS KANEI_SUM ON ")
        strSQL.AppendLine(" KANEI_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" KANEI_SUM.MEI_SEQ = B.MEI_SEQ  ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("(" & MakeHaifuSumSQL(FKDef.genmTradeCostFl.Syokeihi))
        strSQL.AppendLine(" ) AS KEIHI_SUM ON ")
        strSQL.AppendLine(" KEIHI_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" KEIHI_SUM.MEI_SEQ = B.MEI_SEQ  ")

        strSQL.AppendLine(" LEFT JOIN ")
        strSQL.AppendLine("(" & MakeHaifuSumSQL(FKDef.genmTradeCostFl.Sonota))
        strSQL.AppendLine(" ) AS SONOTA_SUM ON ")
        strSQL.AppendLine(" SONOTA_SUM.DATA_NO = B.DATA_NO AND ")
        strSQL.AppendLine(" SONOTA_SUM.MEI_SEQ = B.MEI_SEQ  ")

        strSQL.AppendLine("WHERE ")
        ' Only headers with KEIJO_FL 1 and SIR_DEN_TYPE_FL 0 are listed.
        strSQL.AppendLine(" H.KEIJO_FL = " & 1 & " AND ")
        strSQL.AppendLine(" H.SIR_DEN_TYPE_FL = " & 0 & " AND ")
        ' Detail lines whose LINE_NO is at or above the FK01 limit are excluded. This condition on
        ' B also drops headers that have no detail row, even though the join is a LEFT JOIN.
        strSQL.AppendLine(" B.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")

        ' Every optional condition ends in AND, and the company condition below has none, so the
        ' WHERE clause is valid for any mix of filters.
        If m_Joken.KikanFr.Trim <> "" Then strSQL.AppendLine(" H.DEN_YMD >= '" & EscapeSql(m_Joken.KikanFr.Trim) & "' AND ")
        If m_Joken.KikanTo.Trim <> "" Then strSQL.AppendLine(" H.DEN_YMD <= '" & EscapeSql(m_Joken.KikanTo.Trim) & "' AND ")
        If m_Joken.SirskCd.Trim <> "" Then strSQL.AppendLine(" H.SIRSK_CD = '" & EscapeSql(m_Joken.SirskCd.Trim) & "' AND ")
        If m_Joken.SoukoCd.Trim <> "" Then strSQL.AppendLine(" B.SOUKO_CD = '" & EscapeSql(m_Joken.SoukoCd.Trim) & "' AND ")
        If m_Joken.HinCdFr.Trim <> "" Then strSQL.AppendLine(" B.HIN_CD >= '" & EscapeSql(m_Joken.HinCdFr.Trim) & "' AND ")
        If m_Joken.HinCdTo.Trim <> "" Then strSQL.AppendLine(" B.HIN_CD <= '" & EscapeSql(m_Joken.HinCdTo.Trim) & "' AND ")
        ' Trace: Sumi True and Mi False gives HAIFU_SUMI_FL = 1; Sumi False gives HAIFU_SUMI_FL =
        ' 0, whatever Mi is; both True adds no condition.
        If Not m_Joken.chkHaifu_Sumi OrElse Not m_Joken.chkHaifu_Mi Then
            If m_Joken.chkHaifu_Sumi Then
                strSQL.AppendLine(" H.HAIFU_SUMI_FL = 1 AND ")
            Else
                strSQL.AppendLine(" H.HAIFU_SUMI_FL = 0 AND ")
            End If
        End If
        If m_Joken.JigyouCd <> "" Then strSQL.AppendLine(" H.JIGYOU_CD = '" & EscapeSql(m_Joken.JigyouCd.Trim) & "' AND ")
        strSQL.AppendLine(" H.KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")

        strSQL.AppendLine("ORDER BY ")
        ' DenNo has no Case, so it sorts by DEN_NO, DATA_NO and LINE_NO alone. SirskCd example:
        ' supplier, then date, then slip number.
        Select Case m_Joken.Tyohyo
            Case PrintOrderKind.DenYmd
                strSQL.AppendLine(" H.DEN_YMD, ")
            Case PrintOrderKind.SirskCd
                strSQL.AppendLine(" H.SIRSK_CD, H.DEN_YMD, ")
        End Select
        strSQL.AppendLine(" H.DEN_NO, H.DATA_NO, B.LINE_NO ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Returns a subquery of HAIFU_KIN totals per DATA_NO and MEI_SEQ for one TRADE_COST_FL. The
    ''' result has at most one row per detail key, so the outer join cannot multiply detail rows.
    ''' </summary>
    Private Function MakeHaifuSumSQL(ByVal PI_TradeCostFl As FKDef.genmTradeCostFl) As String
        Dim strSql As New System.Text.StringBuilder
        strSql.Length = 0
        strSql.AppendLine(" SELECT  ")
        strSql.AppendLine("  DATA_NO, ")
        strSql.AppendLine("  MEI_SEQ,  ")
        strSql.AppendLine("  SUM(HAIFU_KIN) AS HAIFU_KIN ")
        strSql.AppendLine(" FROM ")
        strSql.AppendLine("  D34_HAIFU ")
        strSql.AppendLine(" WHERE ")
        strSql.AppendLine("  DEN_BNR_CD = '1' AND ")
        ' The enum value is concatenated as a number, so no quoting or escaping is needed.
        strSql.AppendLine("  TRADE_COST_FL = " & PI_TradeCostFl & " AND ")
        strSql.AppendLine("  KAISYA_CD = '" & EscapeSql(FK01.gstrKaiCd) & "' ")
        strSql.AppendLine(" GROUP BY DATA_NO, MEI_SEQ ")
        Return strSql.ToString
    End Function

    'SQL文字列リテラル用に単一引用符をエスケープ
    Private Function EscapeSql(ByVal value As String) As String
        ' Example: a value of ab'c becomes ab''c, which the database reads back as the
        ' single-quote original inside a quoted literal.
        Return Replace(value, "'", "''")
    End Function
End Module
