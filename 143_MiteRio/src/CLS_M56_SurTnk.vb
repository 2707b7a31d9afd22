' Reads and maintains rows of the M56_T_N_HIN_SUR_TNK table through the Com01 object passed to the
' constructor. Each row is identified by company, customer, delivery destination, item, price flag
' and a To-quantity. Reads build one SELECT from the shared m_Joken conditions in FncMakeSqlRead
' and return rows in one of three ways: as a list of gtypSurTnk, as a single structure, or in a
' caller's DataSet. Insert, update and delete can each open and close their own transaction.
' Update and delete first take an update lock on the target row through FncLockMyRec, and update
' also compares the CNTER counter. Public functions return 0 on success and a negative code on
' failure, with the reason in an error-text argument; the read functions return 15 when nothing
' matches.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread

'得意先納入先商品数量単価マスタデータアクセスクラス
Public Class CLS_M56_SurTnk

    Private Const C_CLASS_NAME As String = "CLS_M56_001"      'クラス名

    ''' <summary>
    ''' Connection wrapper used for every query, transaction and command in this class; the
    ''' constructor sets it and refuses Nothing.
    ''' </summary>
    Public m_Com01 As Com01   'Com01.vb ADO操作クラス

    ''' <summary>
    ''' Filter read by FncMakeSqlRead, so callers of either GetTokskSurTnk overload must fill it
    ''' first. GetOneTokskSurTnk, and FncDelete through it, overwrite it with their own arguments
    ''' and leave it changed.
    ''' </summary>
    Public m_Joken As gtypSearch      '検索条件

    Public m_tokTKA_KAKE_RATE As Integer '得意先掛率
    Public m_tokTKA_SYURUI As FKDef.genmTokskTkaSyurui '特定単価種類
    Public m_tokKNG_HSU_FL As FKDef.genmKngHsuFl '金額端数処理区分

    ''' <summary>
    ''' Throws at once instead of leaving m_Com01 empty, so the methods below can use it without
    ''' checking.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M56_001初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If
    End Sub


    '***********************************************************************************
    'NAME                :   GetTokskSurTnk
    'Function            :   得意先納入先商品数量単価マスタから該当レコードを取得する関数
    'PARAM I/O           :   PO_DataList    List
    '                    :   PO_ErrMsg      エラー内容
    '                    :                 
    'RETURN              :   0:OK <0 NG >0 警告（該当する商品がない）
    '***********************************************************************************
    Public Function GetTokskSurTnk(ByRef PO_DataList As List(Of gtypSurTnk), ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for every exit that sets no other code, including the Nothing-list
        ' check, a failed read and any caught exception.
        GetTokskSurTnk = -255
        Dim rrtn As Com01Def.Com01Err
        Dim strSQL As String = ""
        Dim DsShiire As DataSet = Nothing
        Dim rTnkData As gtypSurTnk = Nothing '構造体

        Try
            PO_ErrMsg = ""
            'List をクリア
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先納入先商品数量単価データを設定するリストがNothingです"
                Exit Try
            Else
                ' Clearing first means the list holds only this call's rows and is empty when the
                ' read fails or matches nothing.
                PO_DataList.Clear()
            End If

            strSQL = ""
            'SQL作成
            strSQL = FncMakeSqlRead()

            'SQL実行
            DsShiire = New DataSet
            ' The rows are read back below from Tables(0) of this fresh DataSet.
            rrtn = m_Com01.ExecuteAdapter(strSQL, DsShiire, "")
            ' Any negative Com01Err counts as a read failure and leaves the result at -255.
            If rrtn < 0 Then
                PO_ErrMsg = "得意先納入先商品数量単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is treated as no matching row: the result becomes 15, a warning rather than an
            ' error, and the list stays empty.
            If rrtn = Com01Def.Com01Err.Inv Then
                GetTokskSurTnk = 15
                DsShiire.Dispose()
                DsShiire = Nothing
                Exit Try
            Else
                For IntCurRow As Integer = 0 To DsShiire.Tables(0).Rows.Count - 1

                    ' rTnkData is a structure, so Add stores a copy. SetToStruct resets it for
                    ' each row, so no field carries over from the previous row.
                    Call SetToStruct(DsShiire.Tables(0).Rows(IntCurRow), rTnkData)
                    PO_DataList.Add(rTnkData)

                Next
                ' Set to Nothing after disposing so the Finally block does not dispose it a second
                ' time.
                DsShiire.Dispose()
                DsShiire = Nothing
            End If
            GetTokskSurTnk = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name after the exception text.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name
        Finally
            ' The inner Try swallows any error from Dispose, so cleanup never replaces the result
            ' or message already set.
            Try
                If (DsShiire IsNot Nothing) Then
                    DsShiire.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct after Initialize, so KousinSiji is always reset to Skip
    ''' and never read from the database. The four name columns need no DBNull check because
    ''' FncMakeSqlRead wraps them in IsNull(...,''). The other columns are converted directly.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSurTnk)

        PO_Struct.Initialize()

        'DataSetをSructureに転記
        With PI_DataRow
            PO_Struct.TOKSK_CD = CType(.Item("TOKSK_CD"), String)
            PO_Struct.NOUNYU_CD = CType(.Item("NOUNYU_CD"), String)
            PO_Struct.HIN_CD = CType(.Item("HIN_CD"), String)
            PO_Struct.TANKA_FL = CType(.Item("TANKA_FL"), String)
            ' TO_SUR and CNTER are converted to Integer; a conversion failure raises an exception
            ' that the caller's Catch turns into -255.
            PO_Struct.TO_SUR = CType(.Item("TO_SUR"), Integer)
            PO_Struct.URI_TNK_NUKI = CType(.Item("URI_TNK_NUKI"), Decimal)
            PO_Struct.URI_TNK_KOMI = CType(.Item("URI_TNK_KOMI"), Decimal)
            PO_Struct.TOKSK_RM = CType(.Item("TOKSK_RM"), String)
            PO_Struct.NOUNYU_RM = CType(.Item("NOUNYU_RM"), String)
            PO_Struct.HIN_RM = CType(.Item("HIN_RM"), String)
            PO_Struct.HIN_NM2 = CType(.Item("HIN_NM2"), String)
            ' Invariant formatting keeps the slash and colon separators whatever the machine's
            ' culture is, so the text form is the same everywhere.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)

        End With

    End Sub
    'Overload
    Public Function GetTokskSurTnk(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' This overload fills the caller's DataSet under PI_TableNm instead of building
        ' structures. The DataSet belongs to the caller and is not disposed here. Conditions again
        ' come from m_Joken.
        GetTokskSurTnk = -255
        Dim rrtn As Com01Def.Com01Err
        Dim strSQL As String = ""

        Try
            PO_ErrMsg = ""
            'Dataset がNothing 
            If (PO_Ds Is Nothing) Then
                PO_ErrMsg = "得意先納入先商品数量単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSQL = ""
            'SQL作成
            strSQL = FncMakeSqlRead()

            'SQL実行
            rrtn = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If rrtn < 0 Then
                PO_ErrMsg = "得意先納入先商品数量単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv gives 15, and PO_Ds is returned as ExecuteAdapter left it.
            If rrtn = Com01Def.Com01Err.Inv Then
                GetTokskSurTnk = 15
                Exit Try
            End If

            GetTokskSurTnk = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name
        End Try

    End Function

    'SQL文字列のエスケープ
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote so a value such as A'B becomes A''B and stays inside the
        ' quoted SQL literal.
        Return Replace(PI_Value, "'", "''")
    End Function

    'SELECT FROM
    Private Function FncMakeSqlRead() As String
        ' Builds the one SELECT shared by all read paths from m_Joken, which must be set before
        ' this runs.
        FncMakeSqlRead = ""
        Dim strSQL As String = ""

        strSQL = ""
        strSQL = "SELECT "
        strSQL += " M.TOKSK_CD, "
        strSQL += " M.NOUNYU_CD, "
        strSQL += " M.HIN_CD, "
        strSQL += " M.TANKA_FL, "
        strSQL += " M.TO_SUR, "
        strSQL += " M.URI_TNK_NUKI, "
        strSQL += " M.URI_TNK_KOMI, "
        strSQL += " M.TRK_YMD,"
        strSQL += " M.MNT_YMD,"
        strSQL += " M.INPMAN,"
        strSQL += " M.CNTER,"
        ' The LEFT JOINs keep a price row even when the customer, destination or item master has
        ' no match. IsNull turns the missing names into empty strings for SetToStruct.
        strSQL += " IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, "
        strSQL += " IsNull(NN.NOUNYU_RM, '') AS NOUNYU_RM, "
        strSQL += " IsNull(HN.HIN_RM, '') AS HIN_RM, "
        strSQL += " IsNull(HN.HIN_NM2, '') AS HIN_NM2 "

        strSQL += "FROM "
        strSQL += " M56_T_N_HIN_SUR_TNK AS M "
        '得意先マスタ
        strSQL += " LEFT JOIN M32_TOKSK AS TK ON "
        ' Each join also matches KAISYA_CD, so names come only from the same company's masters.
        strSQL += " TK.TOKSK_CD = M.TOKSK_CD AND "
        strSQL += " TK.KAISYA_CD = M.KAISYA_CD "
        '納入先マスタ
        strSQL += " LEFT JOIN M33_NOUNYUSAKI AS NN ON "
        strSQL += " NN.NOUNYU_CD = M.NOUNYU_CD AND "
        strSQL += " NN.KAISYA_CD = M.KAISYA_CD "
        '商品マスタ
        strSQL += " LEFT JOIN M52_HIN AS HN ON "
        strSQL += " HN.HIN_CD = M.HIN_CD AND "
        strSQL += " HN.KAISYA_CD = M.KAISYA_CD "

        With m_Joken
            strSQL += "WHERE "
            ' Customer, destination and item are always compared for equality. An empty NounyuCd
            ' therefore matches only rows whose NOUNYU_CD is an empty string, not every
            ' destination.
            strSQL += " M.TOKSK_CD = '" & FncSqlStr(.TokskCd) & "' AND "
            strSQL += " M.NOUNYU_CD = '" & FncSqlStr(.NounyuCd) & "' AND "
            strSQL += " M.HIN_CD = '" & FncSqlStr(.HinCd) & "' AND "
            ' An empty ToSur drops the quantity filter and returns every tier for the key. A
            ' non-empty value is parsed with invariant rules, so "1,000" becomes 1000. Text that
            ' cannot be parsed throws, and the caller's Catch returns -255.
            If .ToSur <> "" Then
                strSQL += " M.TO_SUR = " & Decimal.Parse(.ToSur, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND "
            End If
            ' TankaFl is always filtered; gtypSearch.Initialize sets it to "P".
            strSQL += " M.TANKA_FL = '" & FncSqlStr(.TankaFl) & "' AND "
            ' Limits the rows to the current company held in gstrKaiCd.
            strSQL += " M.KAISYA_CD = '" & gstrKaiCd & "' "
        End With
        ' Ascending order lets GetOneTokskSurTnk, when given no quantity, return the lowest tier
        ' as Rows(0).
        strSQL += "ORDER BY M.TO_SUR ASC "

        FncMakeSqlRead = strSQL
    End Function

    '***********************************************************************************
    'NAME                :   GetOneTokskSurTnk
    'Function            :   得意先納入先商品数量単価マスタから該当レコードを取得する関数
    'PARAM I/O           :   PO_ErrMsg      エラー内容
    '                    :                 
    'RETURN              :   0:OK <0 NG >0 警告（該当する商品がない）
    '***********************************************************************************
    Public Function GetOneTokskSurTnk(ByVal PI_TokskCd As String, ByVal PI_HinCd As String, ByVal PI_NounyuCd As String _
                                      , ByVal PI_TankaFl As String, ByVal PI_ToSur As String, ByRef PO_Data As gtypSurTnk, ByRef PO_ErrMsg As String) As Integer

        ' Replaces m_Joken with the arguments and returns the first matching row, which is the
        ' lowest TO_SUR tier when PI_ToSur is empty. Returns 0 with PO_Data filled, 15 when
        ' nothing matches, and -255 otherwise.
        GetOneTokskSurTnk = -255
        Dim rrtn As Com01Def.Com01Err
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' A blank customer or item code returns -255 with a message. A Nothing code makes Trim
            ' throw, which lands in the Catch. Destination, flag and quantity are not checked.
            If PI_TokskCd.Trim() = "" Then
                PO_ErrMsg = "得意先コードが指定されていません"
                Exit Try
            End If

            If PI_HinCd.Trim() = "" Then
                PO_ErrMsg = "商品コードが指定されていません"
                Exit Try
            End If

            ' Initialize followed by setting every condition field keeps values from an earlier
            ' search out of this one.
            m_Joken.Initialize()
            m_Joken.TokskCd = PI_TokskCd
            m_Joken.HinCd = PI_HinCd
            m_Joken.NounyuCd = PI_NounyuCd
            m_Joken.TankaFl = PI_TankaFl
            m_Joken.ToSur = PI_ToSur

            ' Cleared before the read, so a result of 15 or a failure leaves PO_Data at its
            ' initial values, with CNTER at -1.
            PO_Data.Initialize()

            strSQL = ""

            'SQL作成
            strSQL = FncMakeSqlRead()

            'SQL実行
            ds = New DataSet
            ' Only Rows(0) is used below; any further matching rows are ignored.
            rrtn = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If rrtn < 0 Then
                PO_ErrMsg = "得意先別商品単価マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If rrtn = Com01Def.Com01Err.Inv Then
                GetOneTokskSurTnk = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            'DataSetをSructureに転記
            Call SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing

            GetOneTokskSurTnk = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name
        Finally

            Try
                If (ds IsNot Nothing) Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    '追加処理
    'INSERT INTO  
    Public Function FncInsert(ByRef PI_AddStruct As gtypSurTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Inserts one row built from PI_AddStruct. When PI_CanCommit is True, the insert runs in
        ' its own transaction. When it is False, the insert uses whatever transaction the caller
        ' holds and neither commits nor rolls back. Returns 0, -100 for a duplicate key, -115 for
        ' a lock conflict, and -255 otherwise.
        Dim rrtn As Com01Def.Com01Err
        Dim blnBgn As Boolean = False
        Dim strSQL As String

        FncInsert = -255

        Try
            PO_ErrMsg = ""

            '(省略可能)トランザクションを開始
            If PI_CanCommit = True Then
                ' If BeginTrans fails, blnBgn stays False, so the Finally block does not roll back
                ' a transaction that never started.
                rrtn = m_Com01.BeginTrans()
                If rrtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    blnBgn = True
                End If
            End If

            strSQL = ""
            'SQL作成
            strSQL = "INSERT INTO M56_T_N_HIN_SUR_TNK ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " TOKSK_CD, "
            strSQL = strSQL & " NOUNYU_CD, "
            strSQL = strSQL & " HIN_CD, "
            strSQL = strSQL & " TANKA_FL, "
            strSQL = strSQL & " TO_SUR, "
            strSQL = strSQL & " URI_TNK_NUKI, "
            strSQL = strSQL & " URI_TNK_KOMI, "
            strSQL = strSQL & " TRK_YMD,"
            strSQL = strSQL & " MNT_YMD,"
            strSQL = strSQL & " INPMAN "
            strSQL = strSQL & ") VALUES ("
            ' KAISYA_CD comes from the global company code, not from the structure.
            strSQL = strSQL & "'" & gstrKaiCd & "', "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.TOKSK_CD) & "', "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.NOUNYU_CD) & "', "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.HIN_CD) & "', "
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.TANKA_FL) & "', "
            ' Numeric columns go in unquoted. CNTER and the structure's name fields are not part
            ' of the insert.
            strSQL = strSQL & PI_AddStruct.TO_SUR & ", "
            strSQL = strSQL & PI_AddStruct.URI_TNK_NUKI & ", "
            strSQL = strSQL & PI_AddStruct.URI_TNK_KOMI & ", "
            ' Both the registration and the maintenance time take the server time from gcnnMain as
            ' quoted text.
            strSQL = strSQL & "'" & gcnnMain.GetSvrTime(False) & "',"
            strSQL = strSQL & "'" & gcnnMain.GetSvrTime(False) & "',"
            strSQL = strSQL & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "' "
            strSQL = strSQL & ") "

            'SQL実行
            rrtn = m_Com01.RunSql(strSQL, 0)

            ' Each Exit Function below still runs Finally. Because the result is not 0 there,
            ' Finally rolls back any transaction opened by this call.
            Select Case rrtn
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_AddStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_AddStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_AddStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_AddStruct.TO_SUR & "])"
                    FncInsert = -100
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_AddStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_AddStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_AddStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_AddStruct.TO_SUR & "])"
                    FncInsert = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    Exit Select
                Case Else
                    PO_ErrMsg = "得意先納入先商品数量単価マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_AddStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_AddStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_AddStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_AddStruct.TO_SUR & "])"
                    Exit Function
            End Select

            'Commit
            If PI_CanCommit = True Then
                ' blnBgn is cleared after Commit so Finally cannot roll back a transaction that is
                ' already committed.
                m_Com01.Commit()
                blnBgn = False
            End If

            FncInsert = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name

        Finally
            'ロールバック判定
            If FncInsert <> 0 And PI_CanCommit = True And blnBgn = True Then
                ' Runs only when this call opened the transaction and did not reach a result of 0,
                ' including after an exception.
                m_Com01.RollBack()
                blnBgn = False
            End If
        End Try

    End Function
    '更新処理
    'UPDATE TABLENAME SET
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypSurTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Updates both unit prices, MNT_YMD and INPMAN of the row matching every key field,
        ' including TO_SUR, and raises CNTER by one. Passing PI_UpdStruct.CNTER to FncLockMyRec
        ' makes the update fail with -100 when the stored counter no longer equals the value read
        ' earlier. Other codes are -115 for a lock conflict, -150 for a deleted row and -255
        ' otherwise.
        Dim rrtn As Com01Def.Com01Err
        Dim blnBgn As Boolean = False
        Dim strSQL As String
        Dim RtnCd As Integer
        Dim RecCnt As Integer

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            '(省略可能)トランザクションを開始
            If PI_CanCommit = True Then
                rrtn = m_Com01.BeginTrans()
                If rrtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    blnBgn = True
                End If
            End If

            'Lock 
            RtnCd = FncLockMyRec(PI_UpdStruct, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' A lock failure passes FncLockMyRec's code through, and Finally rolls back when this
            ' call opened the transaction.
            If RtnCd <> 0 Then
                FncUpdate = RtnCd
                Exit Function
            End If

            strSQL = ""
            'SQL作成
            strSQL = "UPDATE M56_T_N_HIN_SUR_TNK SET "
            strSQL = strSQL & " URI_TNK_NUKI = " & PI_UpdStruct.URI_TNK_NUKI & ", "
            strSQL = strSQL & " URI_TNK_KOMI = " & PI_UpdStruct.URI_TNK_KOMI & ", "
            strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            strSQL = strSQL & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Raising CNTER in the same statement is what makes an update from a stale copy fail
            ' the counter check. For example, two screens both read 3; the first writes and leaves
            ' 4; the second then finds 4 instead of 3 and gets -100.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TOKSK_CD = '" & FncSqlStr(PI_UpdStruct.TOKSK_CD) & "' AND "
            strSQL = strSQL & " NOUNYU_CD = '" & FncSqlStr(PI_UpdStruct.NOUNYU_CD) & "' AND "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_UpdStruct.HIN_CD) & "' AND "
            strSQL = strSQL & " TANKA_FL = '" & FncSqlStr(PI_UpdStruct.TANKA_FL) & "' AND "
            strSQL = strSQL & " TO_SUR = " & PI_UpdStruct.TO_SUR & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL実行
            rrtn = m_Com01.RunSql(strSQL, RecCnt)

            ' RecCnt receives the number of affected rows. Exactly 1 is required; any other count
            ' returns -255 with a no-data message and rolls back when the transaction is local.
            Select Case rrtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_UpdStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_UpdStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_UpdStruct.TANKA_FL & "]" _
                                       & "、売上数量[" & PI_UpdStruct.TO_SUR & "])"
                    FncUpdate = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '更新件数チェック
                    If RecCnt = 1 Then
                        Exit Select
                    Else
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_UpdStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_UpdStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_UpdStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_UpdStruct.TO_SUR & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "得意先納入先商品数量単価マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_UpdStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_UpdStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_UpdStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_UpdStruct.TO_SUR & "])"
                    Exit Function
            End Select

            'Commit
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnBgn = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name

        Finally
            'ロールバック判定
            If FncUpdate <> 0 And PI_CanCommit = True And blnBgn = True Then
                m_Com01.RollBack()
                blnBgn = False
            End If
        End Try

    End Function
    '削除処理
    'DELETE TABLENAME 
    Public Function FncDelete(ByRef PI_DelStruct As gtypSurTnk, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Deletes the row matching every key field, then may also delete the tier with TO_SUR
        ' 9999999 for the same customer, destination, item and flag. The lock is taken without a
        ' counter, so a row changed elsewhere is still deleted. A missing row returns -150.
        Dim rrtn As Com01Def.Com01Err
        Dim blnBgn As Boolean = False
        Dim strSQL As String
        Dim RtnCd As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            '(省略可能)トランザクションを開始
            If PI_CanCommit = True Then
                rrtn = m_Com01.BeginTrans()
                If rrtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    blnBgn = True
                End If
            End If

            'Lock 
            RtnCd = FncLockMyRec(PI_DelStruct, PO_ErrMsg)
            If RtnCd <> 0 Then
                FncDelete = RtnCd
                Exit Function
            End If

            strSQL = ""
            'SQL作成
            strSQL = "DELETE FROM M56_T_N_HIN_SUR_TNK "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TOKSK_CD = '" & FncSqlStr(PI_DelStruct.TOKSK_CD) & "' AND "
            strSQL = strSQL & " NOUNYU_CD = '" & FncSqlStr(PI_DelStruct.NOUNYU_CD) & "' AND "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "
            strSQL = strSQL & " TANKA_FL = '" & FncSqlStr(PI_DelStruct.TANKA_FL) & "' AND "
            strSQL = strSQL & " TO_SUR = " & PI_DelStruct.TO_SUR & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL実行
            rrtn = m_Com01.RunSql(strSQL, 0)

            ' Only the lock conflict has its own code, -115; other failures return -255.
            Select Case rrtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_DelStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_DelStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_DelStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_DelStruct.TO_SUR & "])"
                    FncDelete = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    Exit Select

                Case Else
                    PO_ErrMsg = "得意先納入先商品数量単価マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]" _
                                        & "、商品コード[" & PI_DelStruct.HIN_CD & "]" _
                                        & "、納入先コード[" & PI_DelStruct.NOUNYU_CD & "]" _
                                        & "、単価区分[" & PI_DelStruct.TANKA_FL & "]" _
                                        & "、売上数量[" & PI_DelStruct.TO_SUR & "])"
                    Exit Function
            End Select

            '該当の得意先に紐づく納入先商品納入単価マスタのTo数量MAXのレコードが存在しているか確認する
            Dim dat As gtypSurTnk = New gtypSurTnk()
            ' After the delete, the remaining tiers are read with no quantity filter.
            ' GetOneTokskSurTnk returns the lowest remaining TO_SUR, and it also overwrites
            ' m_Joken and PO_ErrMsg.
            dat.Initialize()
            RtnCd = GetOneTokskSurTnk(PI_DelStruct.TOKSK_CD, PI_DelStruct.HIN_CD, PI_DelStruct.NOUNYU_CD _
                                                                       , PI_DelStruct.TANKA_FL, "", dat, PO_ErrMsg)
            If RtnCd < 0 Then
                PO_ErrMsg = "To数量がMAXのレコード存在チェックに失敗しました" & vbCrLf & PO_ErrMsg
                Exit Function
            End If


            ' The 9999999 row is removed only when it is the lowest remaining tier; a result of 15
            ' means no tier remains. With tiers 10, 50 and 9999999, deleting 50 leaves 10 first,
            ' so nothing more is deleted. Deleting 10 afterwards leaves 9999999 first, so that row
            ' is deleted too.
            If RtnCd <> 15 And dat.TO_SUR = 9999999D Then
                '得意先に紐づく納入先商品納入単価マスタ(To数量がMAXのレコード)を削除する
                strSQL = ""
                'SQL作成
                strSQL = "DELETE FROM M56_T_N_HIN_SUR_TNK "
                strSQL = strSQL & "WHERE "
                strSQL = strSQL & " TOKSK_CD = '" & FncSqlStr(PI_DelStruct.TOKSK_CD) & "' AND "
                strSQL = strSQL & " NOUNYU_CD = '" & FncSqlStr(PI_DelStruct.NOUNYU_CD) & "' AND "
                strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_DelStruct.HIN_CD) & "' AND "
                strSQL = strSQL & " TANKA_FL = '" & FncSqlStr(PI_DelStruct.TANKA_FL) & "' AND "
                ' The quantity here is the same fixed literal tested above.
                strSQL = strSQL & " TO_SUR = " & 9999999D & " AND "
                strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

                'SQL実行
                rrtn = m_Com01.RunSql(strSQL, 0)

                Select Case rrtn
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、To数量がMAXのレコードを削除できませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_DelStruct.HIN_CD & "]" _
                                            & "、納入先コード[" & PI_DelStruct.NOUNYU_CD & "]" _
                                            & "、単価区分[" & PI_DelStruct.TANKA_FL & "]" _
                                            & "、売上数量[" & 9999999D & "])"
                        FncDelete = -115
                        Exit Function

                    ' Inv is accepted like Ok, so this second delete does not fail the call.
                    Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                        Exit Select

                    Case Else
                        PO_ErrMsg = "得意先納入先商品数量単価マスタの更新に失敗しました。（To数量がMAXのレコードを削除）"
                        PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_DelStruct.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_DelStruct.HIN_CD & "]" _
                                            & "、納入先コード[" & PI_DelStruct.NOUNYU_CD & "]" _
                                            & "、単価区分[" & PI_DelStruct.TANKA_FL & "]" _
                                            & "、売上数量[" & 9999999D & "])"
                        Exit Function

                End Select
            End If

            'Commit
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnBgn = False
            End If

            FncDelete = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name

        Finally
            'ロールバック判定
            If FncDelete <> 0 And PI_CanCommit = True And blnBgn = True Then
                m_Com01.RollBack()
                blnBgn = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Selects the row's CNTER with the UPDLOCK hint, so inside the caller's transaction other
    ''' updaters of that row are held off until the transaction ends. A PI_OldCnter of -1 skips the
    ''' counter comparison; any other value must equal the stored CNTER. Returns 0, -100 on a
    ''' counter mismatch, -150 when the row is gone, and -255 on a lock conflict or any other
    ''' failure.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Tnk As gtypSurTnk, ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer

        Dim rrtn As Com01Def.Com01Err
        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing

        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""
            strSQL = ""

            strSQL = "SELECT CNTER FROM M56_T_N_HIN_SUR_TNK WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TOKSK_CD = '" & FncSqlStr(PI_Tnk.TOKSK_CD) & "' AND "
            strSQL = strSQL & " NOUNYU_CD = '" & FncSqlStr(PI_Tnk.NOUNYU_CD) & "' AND "
            strSQL = strSQL & " HIN_CD = '" & FncSqlStr(PI_Tnk.HIN_CD) & "' AND "
            strSQL = strSQL & " TANKA_FL = '" & FncSqlStr(PI_Tnk.TANKA_FL) & "' AND "
            strSQL = strSQL & " TO_SUR = " & PI_Tnk.TO_SUR & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQL実行
            ds = New DataSet
            rrtn = m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case rrtn

                ' Ok means the row exists, and Rows(0) holds its current counter. A structure
                ' fresh from Initialize carries CNTER -1, so passing it from FncUpdate also skips
                ' the comparison.
                Case Com01Def.Com01Err.Ok
                    'ｶｳﾝﾀ不一致チェック
                    '他で更新されている場合、エラーとする
                    If (PI_OldCnter <> -1 AndAlso CType(ds.Tables(0).Rows(0)("CNTER"), Integer) <> PI_OldCnter) Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_Tnk.HIN_CD & "]" _
                                            & "、単価区分[" & PI_Tnk.TANKA_FL & "])"
                        FncLockMyRec = -100
                        Exit Function
                    Else
                        Exit Select
                    End If
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_Tnk.HIN_CD & "]" _
                                            & "、単価区分[" & PI_Tnk.TANKA_FL & "])"
                    FncLockMyRec = -150
                    Exit Function

                ' A lock conflict here leaves the result at -255, unlike the -115 the write
                ' methods return for a LockErr from RunSql.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_Tnk.HIN_CD & "]" _
                                            & "、単価区分[" & PI_Tnk.TANKA_FL & "])"
                    Exit Function

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(得意先納入先商品数量単価マスタ　得意先コード[" & PI_Tnk.TOKSK_CD & "]" _
                                            & "、商品コード[" & PI_Tnk.HIN_CD & "]" _
                                            & "、単価区分[" & PI_Tnk.TANKA_FL & "])"
                    Exit Function
            End Select

            ds.Dispose()
            ds = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod.ReflectedType.ToString() & vbCrLf _
                & st.GetMethod.Name
        Finally
            Try
                If (ds IsNot Nothing) Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Search conditions used by FncMakeSqlRead. ToSur is text so that an empty value can mean no
    ''' quantity filter.
    ''' </summary>
    Public Structure gtypSearch

        Dim TokskCd As String        '得意先コード
        Dim NounyuCd As String        '納入先コード
        Dim HinCd As String ' 商品コード
        Dim ToSur As String        'To数量
        Dim TankaFl As String        '単価区分
        Dim Junjo As Integer

        Public Sub Initialize()

            TokskCd = ""
            NounyuCd = ""
            HinCd = ""
            ToSur = ""
            ' "P" is the default price flag in both structures.
            TankaFl = "P"
            Junjo = 0

        End Sub

    End Structure

    ''' <summary>
    ''' One table row plus the joined names. The name fields and KousinSiji are filled only on read
    ''' and are never written by insert or update.
    ''' </summary>
    Public Structure gtypSurTnk

        Dim TOKSK_CD As String        '得意先コード
        Dim NOUNYU_CD As String        '納入先コード
        Dim HIN_CD As String ' 商品コード
        Dim TANKA_FL As String        '単価区分
        ''' <summary>
        ''' Part of the row key. 9999999 is the tier FncDelete treats as the maximum.
        ''' </summary>
        Dim TO_SUR As Integer        'To数量
        Dim URI_TNK_NUKI As Decimal        '売上単価(税抜)
        Dim URI_TNK_KOMI As Decimal        '売上単価(税込)
        Dim TOKSK_RM As String        '得意先名称
        Dim NOUNYU_RM As String        '納入先名称
        Dim HIN_RM As String        '商品名称
        Dim HIN_NM2 As String '商品名規格
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Row counter compared by FncLockMyRec before an update and raised by one on each update.
        ''' </summary>
        Dim CNTER As Integer

        Dim KousinSiji As MstDef.defKousin

        Public Sub Initialize()

            TOKSK_CD = ""
            NOUNYU_CD = ""
            HIN_CD = ""
            TANKA_FL = "P"
            TO_SUR = 0
            URI_TNK_NUKI = 0
            URI_TNK_KOMI = 0
            TOKSK_RM = ""
            NOUNYU_RM = ""
            HIN_RM = ""
            HIN_NM2 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 equals FncLockMyRec's skip value, so a structure that was never read skips the
            ' counter check.
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip

        End Sub

    End Structure

End Class
