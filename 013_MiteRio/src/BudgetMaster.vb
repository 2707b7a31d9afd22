''' <summary>
''' Reads, inserts and updates budget rows for three kinds of master (customer, staff and product),
''' each kept as sales (flag 0) or gross-profit (flag 1) rows in its own budget table. All SQL runs
''' through the Com01 instance given to the constructor. The first GetYsn overload reads the search
''' conditions held in m_Joken. It picks one of the three SQL builders, which left-join the master
''' to its budget table and join the sales and gross-profit parts with UNION. SetToStruct then turns
''' each result row into a BudgetRecord. FncUpdate opens a transaction, locks the row and checks its
''' counter through FncLockMyRec, and then either updates the row or, if the row is gone, adds it
''' through FncInsert inside the same transaction.
''' </summary>
Public Class BudgetMaster
    Public Const C_CLASS_NAME As String = "CLS_M91_Ysn"
    ''' <summary>
    ''' Every query, statement and transaction call goes through this object; the constructor
    ''' refuses Nothing.
    ''' </summary>
    Public _database As Com01          '基底クラス
    ''' <summary>
    ''' Search conditions shared by GetYsn, SetToStruct and the three SQL builders; the second
    ''' GetYsn overload overwrites SetlYmd, CodeFrom and CodeTo, and those values persist for later
    ''' calls.
    ''' </summary>
    Public m_Joken As gtypSearch

    '売上粗利フラグ
    Public Enum enmUriAraFl
        ''' <summary>
        ''' The SQL builders, FncInsert, FncUpdate and FncLockMyRec write this enum as its integer,
        ''' so uri must stay 0 and GrossProfit 1 to match URI_ARA_FL and the literal FIX_URI_ARA_FL
        ''' column.
        ''' </summary>
        uri
        GrossProfit
    End Enum
    '予算マスタ区分(一種のテーブルを振るけんで使い分け)
    Public Enum enmYsnType
        ''' <summary>
        ''' Each value selects one master table and one budget table in every SQL-building method of
        ''' the class; toksk is the default that gtypSearch.Initialize sets.
        ''' </summary>
        toksk
        tanto
        Product
    End Enum

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M91_Ysn初期化エラー  PI_Com01がNothingです")
        End If
        _database = PI_Com01
        ' Sets the defaults: sales budgets only, rows whose year and month budgets are all zero
        ' are excluded, and only masters with SIYO_KBN = 1 are read.
        m_Joken.Initialize()
    End Sub

    Structure gtypSearch
        ''' <summary>
        ''' Read by the first GetYsn overload and by SetToStruct to pick the builder and the
        ''' columns; the second overload takes its own type argument and leaves this field
        ''' unchanged.
        ''' </summary>
        Dim Taisyo As enmYsnType            '得意先or担当orなしで検索
        ''' <summary>
        ''' Inclusive lower bound on the master code; an empty string adds no condition. CodeTo
        ''' works the same way as the upper bound.
        ''' </summary>
        Dim CodeFrom As String                   '検索範囲１(コード)
        Dim CodeTo As String                   '検索範囲２(コード)
        ''' <summary>
        ''' Compared exactly in the join's ON clause, so masters with no budget for this date still
        ''' come back, with null budget columns.
        ''' </summary>
        Dim SetlYmd As String
        ''' <summary>
        ''' Filters the master rows: customers and products on their own JIGYOU_CD, staff through
        ''' their M28_BUKA department.
        ''' </summary>
        Dim BusinessCode As String               '事業部コード
        ''' <summary>
        ''' This flag and IsNeedAraYsn decide which of the two flag-specific SELECTs go into the
        ''' query; when both are True they are joined by UNION.
        ''' </summary>
        Dim IsNeedUriYsn As Boolean
        Dim IsNeedAraYsn As Boolean
        ''' <summary>
        ''' When True, a row is kept only if NEN_YSN or any TUKI_YSN_n is non-zero; a master with no
        ''' joined budget row has nulls there, none of the comparisons holds, and the master is
        ''' dropped as well.
        ''' </summary>
        Dim IsJogaiAll0 As Boolean          '条件に年と月すべて0は除外
        Dim OnlySiyoOn As Boolean           '使用のみ抽出（生死区分on条件）
        ''' <summary>
        ''' Used only for products: it is a join condition on the budget's JIGYOU_CD, and
        ''' SetToStruct copies it into each record's BusinessCode.
        ''' </summary>
        Dim yosanJigyouCd As String                  '予算データを探す時の事業部（これは"99999”全事業部統合）
        Public Sub Initialize()
            Taisyo = enmYsnType.toksk
            CodeFrom = ""
            CodeTo = ""
            SetlYmd = ""
            BusinessCode = ""
            IsNeedUriYsn = True
            IsNeedAraYsn = False
            IsJogaiAll0 = True
            OnlySiyoOn = True
            yosanJigyouCd = ""
        End Sub
    End Structure

    '予算データ
    Structure BudgetRecord
        Dim SETL_YMD As String
        Dim Code As String
        Dim Remark As String
        Dim Specification As String
        Dim BusinessCode As String
        Dim ParentCode As String
        Dim ParentRemark As String
        ''' <summary>
        ''' SetToStruct fills this from the literal FIX_URI_ARA_FL column, so it is set even when no
        ''' budget row was joined.
        ''' </summary>
        Dim URI_ARA_FL As enmUriAraFl
        Dim YearBudget As Decimal
        ''' <summary>
        ''' Index 0 to 11 maps to columns TUKI_YSN_1 to TUKI_YSN_12.
        ''' </summary>
        Dim MonthlyBudgets() As Decimal
        Dim RegisteredAt As String
        Dim UpdatedAt As String
        Dim INPMAN As String
        ''' <summary>
        ''' -1 means the row was not read from the database, and FncLockMyRec then skips its counter
        ''' check; FncInsert always writes 0 and FncUpdate adds 1.
        ''' </summary>
        Dim CNTER As Integer
        Dim KousinSiji As MstDef.defKousin
        Public Sub Initialize()
            SETL_YMD = ""
            Code = ""
            Remark = ""
            Specification = ""
            BusinessCode = ""
            ParentCode = ""
            ParentRemark = ""
            URI_ARA_FL = enmUriAraFl.uri
            YearBudget = 0
            ' A structure's array field is Nothing until it is ReDim'd here; SetToStruct,
            ' FncInsert and FncUpdate index into it, so records need Initialize before use.
            ReDim MonthlyBudgets(11)
            For idx As Integer = 0 To 11
                MonthlyBudgets(idx) = 0
            Next
            RegisteredAt = ""
            UpdatedAt = ""
            INPMAN = ""
            ' -1 keeps a freshly initialised record out of the counter comparison in FncLockMyRec.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    'SQL文字列用に単一引用符をエスケープする
    Private Shared Function FncEscSql(ByVal PI_Value As String) As String
        ' Nothing becomes an empty literal instead of raising on Replace.
        If PI_Value Is Nothing Then Return ""
        ' Doubles each single quote so the value stays inside its '...' literal, e.g. O'Neil
        ' becomes O''Neil.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns 0 with the list filled, 15 when the adapter reports Inv (the list stays empty), or
    ''' -255 with PO_ErrMsg set on any failure.
    ''' </summary>
    Public Function GetYsn(ByRef PO_DataList As List(Of BudgetRecord), ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Com01Def.Com01Err
        Dim strSQL As String
        Dim DS As DataSet = Nothing
        ' Reused for every row; the list stores a copy of the structure, and SetToStruct's
        ' Initialize ReDims a fresh monthly array each time, so records do not share one array.
        Dim Work_Struct As New BudgetRecord

        Try
            ' Preset to the failure code so that every Exit Function before the end reports -255.
            GetYsn = -255
            PO_ErrMsg = ""

            '*** 出力データ・リストＣｌｅａｒ ***
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "予算データを設定するリストがNothingです"
                Exit Function
            End If
            ' The list is emptied before the query runs, so a failed read leaves it empty rather
            ' than holding old rows.
            PO_DataList.Clear()
            strSQL = ""

            'SQL文作成
            Select Case m_Joken.Taisyo
                Case enmYsnType.toksk
                    strSQL = FncMakeSqlRead_Toksk()
                Case enmYsnType.tanto
                    strSQL = FncMakeSqlRead_Tanto()
                Case enmYsnType.Product
                    strSQL = FncMakeSqlRead_Hin()
            End Select

            DS = New DataSet
            ' An empty table name is passed; the rows are read from Tables(0) below.
            RtnCd = _database.ExecuteAdapter(strSQL, DS, "")
            ' Codes below Ok are failures (-255); Inv gives the separate result 15 with no rows
            ' built.
            If RtnCd < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "予算マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf RtnCd = Com01Def.Com01Err.Inv Then
                GetYsn = 15
                DS.Dispose()
                DS = Nothing
                Exit Function
            End If

            '出力データ作成
            For RowCnt As Integer = 0 To DS.Tables(0).Rows.Count - 1
                Dim DataRow As DataRow = DS.Tables(0).Rows(RowCnt)
                ' Order matters: SetToStruct must fill Work_Struct before Add copies it.
                SetToStruct(DataRow, Work_Struct)
                PO_DataList.Add(Work_Struct)
            Next
            DS.Dispose()
            DS = Nothing
            GetYsn = 0
            Return GetYsn

        Catch ExCT As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with its declaring
            ' type and name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ExCT.Message & vbCrLf & vbCrLf
            PO_ErrMsg &= st.GetMethod.ReflectedType.ToString & vbCrLf
            PO_ErrMsg &= st.GetMethod.Name
            Exit Function

        Finally
            Try
                ' DS is already Nothing after the normal path, so this only disposes after early
                ' exits or exceptions; a disposal error is swallowed.
                If DS Is Nothing = False Then DS.Dispose()
            Catch ExCT As Exception
            End Try
        End Try

    End Function
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As BudgetRecord)
        ' Resets every field first, so any column a branch below does not read keeps its initial
        ' value (empty strings, zero budgets, CNTER -1).
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.Code = .Item("TAISYO_CD")
            PO_Struct.Remark = .Item("TAISYO_RM")
            Select Case m_Joken.Taisyo
                Case enmYsnType.toksk
                    '企画名・部門コードは取らない場合ある（他の言結合して使う）
                    PO_Struct.Specification = ""
                    PO_Struct.BusinessCode = ""
                    ' Parent customer code and name come from the inner join to the same customer
                    ' table as OYA in FncMakeSqlRead_Toksk.
                    PO_Struct.ParentCode = .Item("SEQSK_CD")
                    PO_Struct.ParentRemark = .Item("SEQSK_RM")
                Case enmYsnType.tanto
                    PO_Struct.Specification = ""
                    PO_Struct.BusinessCode = ""
                    PO_Struct.ParentCode = ""
                    PO_Struct.ParentRemark = ""
                Case enmYsnType.Product
                    PO_Struct.Specification = .Item("KIKAKU")
                    ' Taken from the search condition, not from the row, because the product query
                    ' selects no master business code.
                    PO_Struct.BusinessCode = m_Joken.yosanJigyouCd
                    PO_Struct.ParentCode = ""
                    PO_Struct.ParentRemark = ""
            End Select
            ' FIX_URI_ARA_FL is the literal 0 or 1 that each half of the UNION selects, so the
            ' flag is known even when the budget columns are null.
            PO_Struct.URI_ARA_FL = CType(.Item("FIX_URI_ARA_FL"), enmUriAraFl)
            '取得していなければ初期化のまま
            '（取得の場合nullは入らないので.Item("*")でチェックはしないようにした）
            If .IsNull("NEN_YSN") = False Then
                PO_Struct.SETL_YMD = .Item("SETL_YMD")
                PO_Struct.YearBudget = .Item("NEN_YSN")
                For idx As Integer = 0 To 11
                    ' & binds more loosely than +, so idx + 1 is computed first: idx 0 reads
                    ' column TUKI_YSN_1 and idx 11 reads TUKI_YSN_12.
                    PO_Struct.MonthlyBudgets(idx) = .Item("TUKI_YSN_" & idx + 1)
                Next
                ' The invariant format info keeps the / and : separators fixed whatever the
                ' culture, and FncInsert and FncUpdate write these strings back unchanged.
                PO_Struct.RegisteredAt = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                PO_Struct.UpdatedAt = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                ' FncUpdate later passes this value to FncLockMyRec as the expected counter.
                PO_Struct.CNTER = .Item("CNTER")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the table PI_TableNm in the caller's DataSet instead of building BudgetRecords.
    ''' The caller owns PO_Ds and disposes it. The return codes are the same as in the other
    ''' overload. The settlement date and code range are set into m_Joken; its other filters
    ''' apply as they stand.
    ''' </summary>
    Public Function GetYsn(ByRef PI_Taisyo As enmYsnType, ByRef PI_SetlYmd As String, ByRef PI_CdFr As String, ByRef PI_CdTo As String, ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim RtnCd As Com01Def.Com01Err
        Dim strSQL As String

        Try
            GetYsn = -255
            PO_ErrMsg = ""

            '*** 出力データ・リストＣｌｅａｒ ***
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "予算データを設定するDataSetがNothingです"
                Exit Function
            End If
            strSQL = ""

            'SQL文作成
            m_Joken.SetlYmd = PI_SetlYmd
            m_Joken.CodeFrom = PI_CdFr
            m_Joken.CodeTo = PI_CdTo
            Select Case PI_Taisyo
                Case enmYsnType.toksk
                    strSQL = FncMakeSqlRead_Toksk()
                Case enmYsnType.tanto
                    strSQL = FncMakeSqlRead_Tanto()
                Case enmYsnType.Product
                    strSQL = FncMakeSqlRead_Hin()
            End Select
            ' The rows are loaded into table PI_TableNm of the caller's DataSet.
            RtnCd = _database.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If RtnCd < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "予算マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf RtnCd = Com01Def.Com01Err.Inv Then
                ' PO_Ds is not disposed here, because the caller owns it.
                GetYsn = 15
                Exit Function
            End If

            GetYsn = 0
            Return GetYsn

        Catch ExCT As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ExCT.Message & vbCrLf & vbCrLf
            PO_ErrMsg &= st.GetMethod.ReflectedType.ToString & vbCrLf
            PO_ErrMsg &= st.GetMethod.Name
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' Builds SELECT * FROM ((sales SELECT) UNION (gross-profit SELECT)) AS A ORDER BY TAISYO_CD,
    ''' leaving out whichever half is not requested.
    ''' </summary>
    Private Function FncMakeSqlRead_Toksk() As String
        Dim sb As New System.Text.StringBuilder
        sb.Length = 0

        sb.Append("SELECT * FROM (")
        ' Index 0 builds the sales half and index 1 the gross-profit half.
        For UriAraIdx As Integer = 0 To 1
            ' And binds tighter than Or: a half is skipped when (index 0 and sales are not needed)
            ' or (index 1 and gross profit is not needed).
            If UriAraIdx = 0 And m_Joken.IsNeedUriYsn = False _
           Or UriAraIdx = 1 And m_Joken.IsNeedAraYsn = False Then
                Continue For
            End If

            ' UNION is written only before the second half and only when both halves are present;
            ' with sales off and gross profit on, only index 1 is written and no UNION appears.
            If m_Joken.IsNeedUriYsn = True _
           And m_Joken.IsNeedAraYsn = True _
           And UriAraIdx = 1 Then
                sb.Append(" UNION ")
            End If

            sb.Append("(SELECT ")
            sb.Append(" TK.TOKSK_CD AS TAISYO_CD, ")
            sb.Append(" TK.TOKSK_RM AS TAISYO_RM, ")
            sb.Append(" TK.SEQSK_CD, ")
            sb.Append(" OYA.TOKSK_RM AS SEQSK_RM, ")
            If UriAraIdx = 0 Then
                ' Appends the literal 0 AS FIX_URI_ARA_FL, so every row says which half it came
                ' from.
                sb.Append(0 & " AS FIX_URI_ARA_FL, ")   '全件検索のため
            Else
                sb.Append(1 & " AS FIX_URI_ARA_FL, ")
            End If
            ' YSN.* supplies SETL_YMD, NEN_YSN, TUKI_YSN_1 to 12, TRK_YMD, MNT_YMD and CNTER,
            ' which SetToStruct reads.
            sb.Append(" YSN.*  ")

            sb.Append("FROM ")
            sb.Append(" M32_TOKSK AS TK ")
            ' The flag, date and key conditions sit in the ON clause, not the WHERE clause, so a
            ' customer with no matching budget row still appears, with null budget columns.
            sb.Append(" LEFT JOIN M91_TOKSK_YOSAN AS YSN ON ")
            If UriAraIdx = 0 Then
                sb.Append(" YSN.URI_ARA_FL = " & 0 & " AND ")
            Else
                sb.Append(" YSN.URI_ARA_FL = " & 1 & " AND ")
            End If
            sb.Append(" YSN.SETL_YMD = '" & FncEscSql(m_Joken.SetlYmd) & "' AND ")
            sb.Append(" YSN.TOKSK_CD = TK.TOKSK_CD AND YSN.KAISYA_CD = TK.KAISYA_CD ")
            ' An inner join: a customer whose SEQSK_CD has no row in the same company is left out
            ' of the result.
            sb.Append(" INNER JOIN M32_TOKSK AS OYA ON ")     '関連HB親得意先の名称連結するため
            sb.Append("  OYA.TOKSK_CD = TK.SEQSK_CD AND OYA.KAISYA_CD = TK.KAISYA_CD ")
            ' Every optional condition below ends in AND, so the fixed company condition always
            ' closes the clause, even when no option is set.
            sb.Append("WHERE ")

            If m_Joken.CodeFrom <> "" Then
                sb.Append(" TK.TOKSK_CD >= '" & FncEscSql(m_Joken.CodeFrom) & "' AND ")
            End If
            If m_Joken.CodeTo <> "" Then
                sb.Append(" TK.TOKSK_CD <= '" & FncEscSql(m_Joken.CodeTo) & "' AND ")
            End If
            If m_Joken.BusinessCode <> "" Then
                sb.Append(" TK.JIGYOU_CD = '" & FncEscSql(m_Joken.BusinessCode) & "' AND ")
            End If
            ' Produces (YSN.NEN_YSN <> 0 OR YSN.TUKI_YSN_1 <> 0 OR ... OR YSN.TUKI_YSN_12 <> 0 )
            ' AND: the bracket closes on month 12, followed by the trailing AND.
            If m_Joken.IsJogaiAll0 = True Then      '年月すべて0は除外
                sb.Append(" (YSN.NEN_YSN <> 0 OR ")
                For idx As Integer = 1 To 12
                    If idx <> 12 Then
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 OR ")
                    Else
                        '月12の検索なら、直後に検索追加する必要ないので、"AND"つける
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 ) AND ")
                    End If
                Next
            End If
            '生死区分
            If m_Joken.OnlySiyoOn = True Then
                sb.Append(" TK.SIYO_KBN = " & 1 & " AND ")
            End If

            ' Both the master rows and the joined parent and budget rows are kept to the company
            ' in gstrKaiCd.
            sb.Append(" TK.KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
            sb.Append(") ")
        Next

        ' The derived table needs an alias, and ORDER BY on the outer SELECT sorts the rows of
        ' both halves together by code.
        sb.Append(") AS A ")
        sb.Append("ORDER BY TAISYO_CD ASC ")

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Same UNION layout as the customer query, over the staff master and its budget table, with no
    ''' parent columns.
    ''' </summary>
    Private Function FncMakeSqlRead_Tanto() As String
        Dim sb As New System.Text.StringBuilder
        sb.Length = 0

        sb.Append("SELECT * FROM (")
        For UriAraIdx As Integer = 0 To 1
            If UriAraIdx = 0 And m_Joken.IsNeedUriYsn = False _
           Or UriAraIdx = 1 And m_Joken.IsNeedAraYsn = False Then
                Continue For
            End If

            If m_Joken.IsNeedUriYsn = True _
           And m_Joken.IsNeedAraYsn = True _
           And UriAraIdx = 1 Then
                sb.Append(" UNION ")
            End If

            sb.Append("(SELECT ")
            sb.Append(" TN.TAN_CD AS TAISYO_CD, ")
            sb.Append(" TN.TAN_RM AS TAISYO_RM, ")
            If UriAraIdx = 0 Then
                sb.Append(0 & " AS FIX_URI_ARA_FL, ")   '全件検索のため
            Else
                sb.Append(1 & " AS FIX_URI_ARA_FL, ")
            End If
            sb.Append(" YSN.*  ")
            sb.Append("FROM ")
            sb.Append(" M29_TANTO AS TN ")
            '（事業部指定検索ある場合のみ） 該当事業部の担当者
            If m_Joken.BusinessCode <> "" Then
                sb.Append(" INNER JOIN M28_BUKA AS BK ON BK.BUKA_CD = TN.BUKA_CD AND " & _
                          "BK.KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
            End If
            sb.Append(" LEFT JOIN M93_TANTO_YOSAN AS YSN ON ")
            If UriAraIdx = 0 Then
                sb.Append(" YSN.URI_ARA_FL = " & 0 & " AND ")
            Else
                sb.Append(" YSN.URI_ARA_FL = " & 1 & " AND ")
            End If
            sb.Append(" YSN.SETL_YMD = '" & FncEscSql(m_Joken.SetlYmd) & "' AND ")
            sb.Append(" YSN.TAN_CD = TN.TAN_CD AND YSN.KAISYA_CD = TN.KAISYA_CD ")
            sb.Append("WHERE ")

            If m_Joken.CodeFrom <> "" Then
                sb.Append(" TN.TAN_CD >= '" & FncEscSql(m_Joken.CodeFrom) & "' AND ")
            End If
            If m_Joken.CodeTo <> "" Then
                sb.Append(" TN.TAN_CD <= '" & FncEscSql(m_Joken.CodeTo) & "' AND ")
            End If
            If m_Joken.BusinessCode <> "" Then
                '事業部指定ありならその事業部のみ
                sb.Append(" BK.JIGYOU_CD = '" & FncEscSql(m_Joken.BusinessCode) & "' AND ")
            End If
            If m_Joken.IsJogaiAll0 = True Then      '年月すべて0は除外
                sb.Append(" (YSN.NEN_YSN <> 0 OR ")
                For idx As Integer = 1 To 12
                    If idx <> 12 Then
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 OR ")
                    Else
                        '月12の検索なら、直後に検索追加する必要ないので、"AND"つける
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 ) AND ")
                    End If
                Next
            End If
            '生死区分
            If m_Joken.OnlySiyoOn = True Then
                sb.Append(" TN.SIYO_KBN = " & 1 & " AND ")
            End If

            sb.Append(" TN.KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
            sb.Append(") ")
        Next

        sb.Append(") AS A ")
        sb.Append("ORDER BY TAISYO_CD ASC ")

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Same UNION layout, over the product master and its budget table; it also selects HIN_NM2 as
    ''' KIKAKU for SetToStruct.
    ''' </summary>
    Private Function FncMakeSqlRead_Hin() As String
        Dim sb As New System.Text.StringBuilder
        sb.Length = 0

        sb.Append("SELECT * FROM (")
        For UriAraIdx As Integer = 0 To 1
            If UriAraIdx = 0 And m_Joken.IsNeedUriYsn = False _
           Or UriAraIdx = 1 And m_Joken.IsNeedAraYsn = False Then
                Continue For
            End If

            If m_Joken.IsNeedUriYsn = True _
           And m_Joken.IsNeedAraYsn = True _
           And UriAraIdx = 1 Then
                sb.Append(" UNION ")
            End If

            sb.Append("(SELECT ")
            sb.Append(" HN.HIN_CD AS TAISYO_CD, ")
            sb.Append(" HN.HIN_RM AS TAISYO_RM, ")
            sb.Append(" HN.HIN_NM2 AS KIKAKU, ")   '規格をこの営業所予算商品の企画項目と連結
            If UriAraIdx = 0 Then
                sb.Append(0 & " AS FIX_URI_ARA_FL, ")   '全件検索のため
            Else
                sb.Append(1 & " AS FIX_URI_ARA_FL, ")
            End If
            sb.Append(" YSN.*  ")

            sb.Append("FROM ")
            sb.Append(" M52_HIN AS HN ")
            sb.Append(" LEFT JOIN M95_HIN_YOSAN AS YSN ON ")
            If UriAraIdx = 0 Then
                sb.Append(" YSN.URI_ARA_FL = " & 0 & " AND ")
            Else
                sb.Append(" YSN.URI_ARA_FL = " & 1 & " AND ")
            End If
            sb.Append(" YSN.SETL_YMD = '" & FncEscSql(m_Joken.SetlYmd) & "' AND ")
            ' Only budget rows for yosanJigyouCd are joined; this is separate from the
            ' BusinessCode filter on the product's own JIGYOU_CD below.
            sb.Append(" YSN.JIGYOU_CD = '" & FncEscSql(m_Joken.yosanJigyouCd) & "' AND ")
            sb.Append(" YSN.HIN_CD = HN.HIN_CD AND YSN.KAISYA_CD = HN.KAISYA_CD ")
            sb.Append("WHERE ")

            If m_Joken.CodeFrom <> "" Then
                sb.Append(" HN.HIN_CD >= '" & FncEscSql(m_Joken.CodeFrom) & "' AND ")
            End If
            If m_Joken.CodeTo <> "" Then
                sb.Append(" HN.HIN_CD <= '" & FncEscSql(m_Joken.CodeTo) & "' AND ")
            End If
            If m_Joken.BusinessCode <> "" Then
                '商品は事業部があり、検索あればその事業部のみの商品を検索
                sb.Append(" HN.JIGYOU_CD = '" & FncEscSql(m_Joken.BusinessCode) & "' AND ")
            End If
            If m_Joken.IsJogaiAll0 = True Then      '年月すべて0は除外
                sb.Append(" (YSN.NEN_YSN <> 0 OR ")
                For idx As Integer = 1 To 12
                    If idx <> 12 Then
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 OR ")
                    Else
                        '月12の検索なら、直後に検索追加する必要ないので、"AND"つける
                        sb.Append(" YSN.TUKI_YSN_" & idx & " <> 0 ) AND ")
                    End If
                Next
            End If
            '生死区分
            If m_Joken.OnlySiyoOn = True Then
                sb.Append(" HN.SIYO_KBN = " & 1 & " AND ")
            End If

            sb.Append(" HN.KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
            sb.Append(") ")
        Next

        sb.Append(") AS A ")
        sb.Append("ORDER BY TAISYO_CD ASC ")
        Return sb.ToString
    End Function

    '*** データ追加（1レコードでOK。１トランザクションだけでいい）
    Public Function FncInsert(ByRef PI_Taisyo As enmYsnType, _
                              ByRef PI_AddStruct As BudgetRecord, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        ' Inserts one budget row into the table chosen by PI_Taisyo; returns 0, -100 for a
        ' duplicate key, -115 for a lock error, or -255 for any other failure.
        Dim RtnCd As Com01Def.Com01Err
        Dim InTrans As Boolean = False
        Dim sb As New System.Text.StringBuilder

        Try
            FncInsert = -255
            PO_ErrMsg = ""

            '*** Insert用SQL文作成 ***
            sb.Length = 0
            ' The column list built here must match the value order below; for products, JIGYOU_CD
            ' comes after HIN_CD in both lists.
            Select Case PI_Taisyo
                Case enmYsnType.toksk
                    '得意先予算テーブル
                    sb.Append("INSERT INTO M91_TOKSK_YOSAN (")
                    sb.Append(" KAISYA_CD, ")
                    sb.Append(" SETL_YMD, ")
                    sb.Append(" TOKSK_CD, ")
                Case enmYsnType.tanto
                    '担当者予算テーブル
                    sb.Append("INSERT INTO M93_TANTO_YOSAN (")
                    sb.Append(" KAISYA_CD, ")
                    sb.Append(" SETL_YMD, ")
                    sb.Append(" TAN_CD, ")
                Case enmYsnType.Product
                    '商品予算テーブル
                    sb.Append("INSERT INTO M95_HIN_YOSAN (")
                    sb.Append(" KAISYA_CD, ")
                    sb.Append(" SETL_YMD, ")
                    sb.Append(" HIN_CD, ")
                    sb.Append(" JIGYOU_CD, ")
            End Select

            sb.Append(" URI_ARA_FL, ")
            sb.Append(" NEN_YSN, ")
            For idx As Integer = 1 To 12
                sb.Append(" TUKI_YSN_" & idx & ", ")
            Next
            sb.Append(" TRK_YMD, ")
            sb.Append(" MNT_YMD, ")
            sb.Append(" INPMAN, ")
            sb.Append(" CNTER ")
            sb.Append(") VALUES (")

            sb.Append("'" & FncEscSql(gstrKaiCd) & "', ")
            sb.Append("'" & FncEscSql(PI_AddStruct.SETL_YMD) & "', ")
            sb.Append("'" & FncEscSql(PI_AddStruct.Code) & "', ")
            If PI_Taisyo = enmYsnType.Product Then
                sb.Append("'" & FncEscSql(PI_AddStruct.BusinessCode) & "', ")
            End If
            ' The enum is appended as its integer value, 0 or 1.
            sb.Append(PI_AddStruct.URI_ARA_FL & ", ")

            sb.Append(PI_AddStruct.YearBudget & ", ")
            For idx As Integer = 0 To 11
                sb.Append(PI_AddStruct.MonthlyBudgets(idx) & ", ")
            Next
            ' Timestamps read earlier by SetToStruct are written back as given; when they are
            ' empty, the server time from gcnnMain is used.
            If PI_AddStruct.RegisteredAt <> "" Then
                sb.Append("'" & FncEscSql(PI_AddStruct.RegisteredAt) & "', ")
            Else
                sb.Append(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_AddStruct.UpdatedAt <> "" Then
                sb.Append("'" & FncEscSql(PI_AddStruct.UpdatedAt) & "', ")
            Else
                sb.Append(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            ' When the record has no INPMAN, the value in gstrInpMan is written.
            If PI_AddStruct.INPMAN <> "" Then
                sb.Append("'" & FncEscSql(PI_AddStruct.INPMAN) & "', ")
            Else
                sb.Append("'" & FncEscSql(gstrInpMan) & "', ")
            End If
            ' Every new row starts with counter 0, which FncUpdate then increments.
            sb.Append("0 ")
            sb.Append(") ")

            '*** トランザクション開始 ***
            If PI_CanCommit = True Then
                RtnCd = _database.BeginTrans
                If RtnCd <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                InTrans = True
            End If

            '*** 追加 ***
            RtnCd = _database.RunSql(sb.ToString, 0)
            ' A duplicate primary key returns -100 and a lock error returns -115; any other non-Ok
            ' code keeps -255.
            If RtnCd = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = _
                 "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg &= _
                "(予算マスタ　決算年月日[" & PI_AddStruct.SETL_YMD & "]、" & _
                 "コード[" & PI_AddStruct.Code & "])"
                FncInsert = -100
                Exit Function
            ElseIf RtnCd = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= _
                "(予算マスタ　決算年月日[" & PI_AddStruct.SETL_YMD & "]、" & _
                 "コード[" & PI_AddStruct.Code & "])"
                FncInsert = -115
                Exit Function
            ElseIf RtnCd <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "予算マスタの追加に失敗しました。"
                PO_ErrMsg &= _
                "(予算マスタ　決算年月日[" & PI_AddStruct.SETL_YMD & "]、" & _
                 "コード[" & PI_AddStruct.Code & "])"
                Exit Function
            End If
            '*** コミット ***
            If PI_CanCommit = True Then
                _database.Commit()
                InTrans = False
            End If

            FncInsert = 0      '追加成功

        Catch ExCT As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ExCT.Message & vbCrLf & vbCrLf
            PO_ErrMsg &= st.GetMethod.ReflectedType.ToString & vbCrLf
            PO_ErrMsg &= st.GetMethod.Name
            Exit Function

        Finally
            ' This Finally runs after the Catch as well; it rolls back only a transaction this
            ' call opened. With PI_CanCommit False the caller must roll back.
            If FncInsert <> 0 _
           And PI_CanCommit = True And InTrans = True Then
                _database.RollBack()
                InTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' Updates one budget row under a lock and counter check; returns 0, the code from FncLockMyRec
    ''' (-100, or -255, which also covers its lock error), -115 for a lock error on the UPDATE, or
    ''' -255.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_Taisyo As enmYsnType, _
                              ByRef PI_UpdStruct As BudgetRecord, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer
        Dim RtnCd As Com01Def.Com01Err
        Dim InTrans As Boolean = False
        Dim sb As New System.Text.StringBuilder
        Dim NoticeCount As Integer

        Try
            FncUpdate = -255
            PO_ErrMsg = ""

            '*** トランザクション開始 ***
            ' Opened before the lock, so that the UPDLOCK is held until the commit.
            If PI_CanCommit = True Then
                RtnCd = _database.BeginTrans
                If RtnCd <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                InTrans = True
            End If

            'データロック 
            rtn = FncLockMyRec(PI_Taisyo, PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' -150 (row missing) is not a failure here; it takes the insert branch below.
            If rtn <> 0 And rtn <> -150 Then
                FncUpdate = rtn
                Exit Function
            End If

            '他で削除していた場合は追加処理から書く（他の言に合わせるため）
            If rtn = -150 Then
                ' A failed insert leaves FncUpdate at -255, so its -100 or -115 is not passed on;
                ' only its message is, and the Finally below rolls back.
                rtn = FncInsert(PI_Taisyo, PI_UpdStruct, False, PO_ErrMsg)   'このメソッドのトランザクションの中で追加する
                If rtn < 0 Then Exit Function
            Else    '通常の更新
                sb.Length = 0
                Select Case PI_Taisyo
                    Case enmYsnType.toksk
                        '得意先予算テーブル
                        sb.Append("UPDATE M91_TOKSK_YOSAN SET ")
                    Case enmYsnType.tanto
                        '担当者予算テーブル
                        sb.Append("UPDATE M93_TANTO_YOSAN SET ")
                    Case enmYsnType.Product
                        '商品予算テーブル
                        sb.Append("UPDATE M95_HIN_YOSAN SET ")
                End Select

                ' TRK_YMD is not touched, so the registration time stays as first written.
                sb.Append(" NEN_YSN = " & PI_UpdStruct.YearBudget & ", ")
                For idx As Integer = 0 To 11
                    sb.Append(" TUKI_YSN_" & idx + 1 & " = " & PI_UpdStruct.MonthlyBudgets(idx) & ", ")
                Next
                If PI_UpdStruct.UpdatedAt <> "" Then
                    sb.Append(" MNT_YMD = '" & FncEscSql(PI_UpdStruct.UpdatedAt) & "', ")
                Else
                    sb.Append(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
                End If

                ' Unlike FncInsert, INPMAN is written as given, with no fallback to gstrInpMan.
                sb.Append(" INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', ")
                ' Raising the counter makes any other holder of the old value get -100 from
                ' FncLockMyRec on its next update.
                sb.Append(" CNTER = (CNTER + 1) ")
                sb.Append("WHERE ")
                ' The key is the same one FncLockMyRec locks: code, business code for products,
                ' date, flag and company.
                Select Case PI_Taisyo
                    Case enmYsnType.toksk
                        sb.Append(" TOKSK_CD = '" & FncEscSql(PI_UpdStruct.Code) & "' AND ")
                    Case enmYsnType.tanto
                        sb.Append(" TAN_CD = '" & FncEscSql(PI_UpdStruct.Code) & "' AND ")
                    Case enmYsnType.Product
                        sb.Append(" HIN_CD = '" & FncEscSql(PI_UpdStruct.Code) & "' AND ")
                        sb.Append(" JIGYOU_CD = '" & FncEscSql(PI_UpdStruct.BusinessCode) & "' AND ")
                End Select
                sb.Append(" SETL_YMD = '" & FncEscSql(PI_UpdStruct.SETL_YMD) & "' AND ")
                sb.Append(" URI_ARA_FL = " & PI_UpdStruct.URI_ARA_FL & " AND ")
                sb.Append(" KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")

                '*** DB書き込み ***
                RtnCd = _database.RunSql(sb.ToString, NoticeCount)
                If RtnCd = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= _
                        "(予算マスタ　決算年月日[" & PI_UpdStruct.SETL_YMD & "]、" & _
                        "コード[" & PI_UpdStruct.Code & "]、売上/粗利[" & PI_UpdStruct.URI_ARA_FL & "])"
                    FncUpdate = -115
                    Exit Function
                ElseIf RtnCd <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "予算マスタの更新に失敗しました。"
                    PO_ErrMsg &= _
                        "(予算マスタ　決算年月日[" & PI_UpdStruct.SETL_YMD & "]、" & _
                        "コード[" & PI_UpdStruct.Code & "]、売上/粗利[" & PI_UpdStruct.URI_ARA_FL & "])"
                    Exit Function
                ElseIf NoticeCount <> 1 Then
                    PO_ErrMsg = "更新データがありませんでした。"
                    PO_ErrMsg &= _
                        "(予算マスタ　決算年月日[" & PI_UpdStruct.SETL_YMD & "]、" & _
                        "コード[" & PI_UpdStruct.Code & "]、売上/粗利[" & PI_UpdStruct.URI_ARA_FL & "])"
                    Exit Function
                End If
            End If

            '*** コミット ***
            If PI_CanCommit = True Then
                _database.Commit()
                InTrans = False
            End If

            FncUpdate = 0      '更新成功

        Catch ExCT As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ExCT.Message & vbCrLf & vbCrLf
            PO_ErrMsg &= st.GetMethod.ReflectedType.ToString & vbCrLf
            PO_ErrMsg &= st.GetMethod.Name
            Exit Function

        Finally
            ' Rolls back any failure after BeginTrans, including one from the lock or insert step,
            ' when this call opened the transaction.
            If FncUpdate <> 0 _
           And PI_CanCommit = True And InTrans = True Then
                _database.RollBack()
                InTrans = False
            End If
        End Try

    End Function

    '自分のレコードをロックする（更新の場合、他で自分だけ更新していたら同時更新したことになる
    Public Function FncLockMyRec(ByRef PI_Taisyo As enmYsnType, _
                                 ByRef PI_Struct As BudgetRecord, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Returns 0 when the row is locked and its counter matches, -150 when the query reports
        ' Inv (the row is gone), -100 on a counter mismatch, and -255 for a lock error or any
        ' other failure.
        Dim RtnCd As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder
        Dim DS As DataSet = Nothing

        Try
            FncLockMyRec = -255
            PO_ErrMsg = ""

            'ロックＳＥＬＥＣＴ作成。キーのプライマリーキーだけ。
            sb.Length = 0
            ' The WHERE columns are the key of each budget table, so at most the one row FncUpdate
            ' will change is read.
            Select Case PI_Taisyo
                Case enmYsnType.toksk
                    '予算マスタ（得意先）
                    sb.Append("SELECT CNTER FROM M91_TOKSK_YOSAN WITH (UPDLOCK) ")
                    sb.Append("WHERE ")
                    sb.Append(" SETL_YMD = '" & FncEscSql(PI_Struct.SETL_YMD) & "' AND ")
                    sb.Append(" TOKSK_CD = '" & FncEscSql(PI_Struct.Code) & "' AND ")
                    sb.Append(" URI_ARA_FL = " & PI_Struct.URI_ARA_FL & " AND ")
                    sb.Append(" KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
                Case enmYsnType.tanto
                    '予算マスタ（担当者）
                    sb.Append("SELECT CNTER FROM M93_TANTO_YOSAN WITH (UPDLOCK) ")
                    sb.Append("WHERE ")
                    sb.Append(" SETL_YMD = '" & FncEscSql(PI_Struct.SETL_YMD) & "' AND ")
                    sb.Append(" TAN_CD = '" & FncEscSql(PI_Struct.Code) & "' AND ")
                    sb.Append(" URI_ARA_FL = " & PI_Struct.URI_ARA_FL & " AND ")
                    sb.Append(" KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
                Case enmYsnType.Product
                    '予算マスタ（商品）
                    sb.Append("SELECT CNTER FROM M95_HIN_YOSAN WITH (UPDLOCK) ")
                    sb.Append("WHERE ")
                    sb.Append(" SETL_YMD = '" & FncEscSql(PI_Struct.SETL_YMD) & "' AND ")
                    sb.Append(" HIN_CD = '" & FncEscSql(PI_Struct.Code) & "' AND ")
                    sb.Append(" JIGYOU_CD = '" & FncEscSql(PI_Struct.BusinessCode) & "' AND ")
                    sb.Append(" URI_ARA_FL = " & PI_Struct.URI_ARA_FL & " AND ")
                    sb.Append(" KAISYA_CD = '" & FncEscSql(gstrKaiCd) & "' ")
            End Select
            '*** ロックＳＥＬＥＣＴ実行 ***
            DS = New DataSet
            RtnCd = _database.ExecuteAdapter(sb.ToString, DS, "")
            If RtnCd = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg &= _
                 "(予算マスタ　決算年月日[" & PI_Struct.SETL_YMD & "]、" & _
                  "コード[" & PI_Struct.Code & "]、売上/粗利コード[" & PI_Struct.URI_ARA_FL & "])"
                Exit Function
            ElseIf RtnCd = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末により削除されています。"
                PO_ErrMsg &= _
                 "(予算マスタ　決算年月日[" & PI_Struct.SETL_YMD & "]、" & _
                  "コード[" & PI_Struct.Code & "]、売上/粗利コード[" & PI_Struct.URI_ARA_FL & "])"
                FncLockMyRec = -150
                Exit Function
            ElseIf RtnCd <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= _
                 "(予算マスタ　決算年月日[" & PI_Struct.SETL_YMD & "]、" & _
                  "コード[" & PI_Struct.Code & "]、売上/粗利コード[" & PI_Struct.URI_ARA_FL & "])"
                Exit Function
            End If
            '確認したカウンターが渡り値の物と異なっている場合はエラー終了
            If PI_OldCnter <> -1 _
           AndAlso CInt(DS.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                PO_ErrMsg = "他の端末から更新処理が行われています。"
                PO_ErrMsg &= _
                "(予算マスタ　決算年月日[" & PI_Struct.SETL_YMD & "]、" & _
                 "コード[" & PI_Struct.Code & "]、売上/粗利コード[" & PI_Struct.URI_ARA_FL & "])"
                FncLockMyRec = -100
                Exit Function
            End If
            ' Disposed here on success; the Finally handles the early exits.
            DS.Dispose()
            DS = Nothing

            FncLockMyRec = 0      'ロックできたことを示す

        Catch ExCT As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ExCT.Message & vbCrLf & vbCrLf
            PO_ErrMsg &= st.GetMethod.ReflectedType.ToString & vbCrLf
            PO_ErrMsg &= st.GetMethod.Name
            Exit Function

        Finally
            Try
                If DS Is Nothing = False Then DS.Dispose()
            Catch ExCT As Exception
            End Try
        End Try

    End Function

End Class
