' Reads and maintains the M27_TIKU rows of the company held in gstrKaiCd, through the Com01 object
' given to the constructor. Reads go through FncMakeSqlRead, which joins M29_TANTO to get the
' input person's name. The rows are then either copied into gtypBnr values by SetToStruct or left
' in a caller's DataSet. Insert, update and delete build SQL by concatenating strings with single
' quotes doubled, run it through m_Com01.RunSql, and either open their own transaction or leave
' that to the caller, depending on PI_CanCommit. Update and delete first take an UPDLOCK on the
' row through FncLockMyRec, and update compares and then raises the CNTER column; delete first
' scans seven other tables through FncDeleteCheck. Each public method except the constructor
' reports through an Integer code plus PO_ErrMsg instead of throwing.
Imports System.Data.SqlClient
Imports MiteRio.Com01Def
Imports MiteRio.MstDef

Public Class CLS_M27_Tiku
    Private Const C_CLASS_NAME As String = "CLS_M27_Tiku"
    ''' <summary>
    ''' Connection helper used by every query, transaction start, commit and rollback in this class;
    ''' it is set by the constructor and not reassigned anywhere else in this class.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' A missing Com01 is rejected with an exception, because every later method calls m_Com01
    ''' without checking it first.
    ''' </summary>
    Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
    End Sub


#Region "  地区マスタデータ取得処理　GetTikuクラス"
    '********************************************************************************
    '*  処理概要        :   地区マスタデータの読み込みをリストに返す
    '*  引数            :   ByRef PO_DataList     ：データを設定するクラスのリスト
    '*                  :   ByRef PO_ErrMsg       ：エラーメッセージ設定バッファ
    '*  戻値            :   Integer               ：  0=正常。　0以外エラー
    '*                  :                         ：15=データが取得できなかった
    '********************************************************************************
    Public Function GetTiku(ByRef PO_DataList As List(Of gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' -255 is the generic failure code and stays unless a path below sets 0 or 15, so a
        ' Nothing list, a failed read and a caught exception all return -255 with PO_ErrMsg set.
        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim com01Ret As Com01Err
        Dim ds As DataSet = Nothing
        Dim dr As DataRow

        Dim TypeData As gtypBnr

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "地区データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is emptied before the query runs, so after a failed read the caller gets an
            ' empty list, or a partly filled one if an exception stops the loop below.
            PO_DataList.Clear()

            strSQL = ""
            ' An empty code means no TIKU_CD filter, so every row of the current company is read,
            ' ordered by TIKU_CD.
            strSQL = FncMakeSqlRead("")

            '地区データ取得()
            ds = New DataSet
            com01Ret = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' A negative ExecuteAdapter result is treated as a read failure; the Inv test below is
            ' reached only for results that are not negative.
            If com01Ret < 0 Then
                PO_ErrMsg = "地区マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is treated as no rows: the method returns 15 with an empty list and an empty
            ' message, which callers can tell apart from -255.
            If com01Ret = Com01Err.Inv Then
                intRtn = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If

            ' Rows are appended in the query's ascending TIKU_CD order; TypeData is reused for
            ' every row, and SetToStruct calls Initialize on it before each fill.
            For intStp As Integer = 0 To ds.Tables(0).Rows.Count - 1
                dr = ds.Tables(0).Rows(intStp)
                Call SetToStruct(dr, TypeData)
                PO_DataList.Add(TypeData)
            Next

            ds.Dispose()
            ds = Nothing

            intRtn = 0
        Catch ex As Exception
            ' The message is built from the exception text plus the type and method name of the
            ' current stack frame; intRtn keeps -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        Finally
            ' This also disposes the DataSet on the early-exit and exception paths. After a normal
            ' disposal ds is Nothing, so it is not disposed twice, and any error while disposing
            ' is swallowed so it cannot change the return value.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function

    '********************************************************************************
    '   DataRow内の内容を構造体に設定する
    '  （DB内の値は、非Null項目であることが前提。Null項目をセットするとエラー（システムエラー）になります）
    '********************************************************************************
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypBnr)
        ' Initialize is called before copying, so a variable reused for several rows starts from
        ' its initialized state each time.
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.CD = .Item("TIKU_CD")
            PO_Struct.NM = .Item("TIKU_NM")
            ' Dates are kept as text in the fixed yyyy/MM/dd HH:mm:ss form with the invariant
            ' culture, so the separators do not follow the machine's regional settings. FncInsert
            ' and FncUpdate write these strings back as given when they are not empty.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' INPMAN_RM comes from the LEFT JOIN in FncMakeSqlRead and is turned into '' by IsNull
            ' when no M29_TANTO row matches.
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")

            ' CNTER is handed back to FncUpdate, where FncLockMyRec compares it with the stored
            ' value before any change is written.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With
    End Sub

#End Region

#Region "  地区マスタデータ取得処理　GetTikuクラス"
    '********************************************************************************
    '*  処理概要        :   地区マスタデータの読み込みを行ってDataSetに返す
    '*  引数            :   ByRef PO_Ds           ：データを設定するDataSet
    '*                  :   ByRef PI_TableNm         
    '*                  :   ByRef PO_ErrMsg       ：エラーメッセージ設定バッファ
    '*  戻値            :   Integer               ：  0=正常。　0以外エラー
    '*                  :                         ：15=データが取得できなかった
    '********************************************************************************
    Public Function GetTiku(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        ' Same codes as the list overload: 0 on success, 15 for Inv, -255 otherwise.
        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim com01Ret As Com01Err

        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "地区データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSQL = ""
            strSQL = FncMakeSqlRead("")
            ' The rows go straight into the caller's DataSet under the table name PI_TableNm. The
            ' DataSet belongs to the caller and is not disposed here, and this method does not
            ' clear it first.
            com01Ret = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If com01Ret < 0 Then
                PO_ErrMsg = "地区マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' On Inv the method returns 15; what the DataSet holds at that point depends on
            ' ExecuteAdapter.
            If com01Ret = Com01Err.Inv Then
                intRtn = 15
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        End Try

        Return intRtn
    End Function
#End Region

#Region "  ＳＱＬ作成処理  FncMakeSqlReadクラス"
    '********************************************************************************
    '*  処理概要        :   対象を読み込むＳＱＬ文を作成
    '*  引数            :   ByVal PI_Cd           : 検索する地区コード（""で全件）
    '*  戻値            :   ＳＱＬ文
    '********************************************************************************
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        Dim strSQL As String

        strSQL = ""

        strSQL = ""
        strSQL = "SELECT "
        ' The column list must match the columns SetToStruct reads; a column added there has to be
        ' selected here as well.
        strSQL = strSQL & " TIK.TIKU_CD, "
        strSQL = strSQL & " TIK.TIKU_NM, "
        strSQL = strSQL & " TIK.TRK_YMD, "
        strSQL = strSQL & " TIK.MNT_YMD, "
        strSQL = strSQL & " TIK.INPMAN, "
        strSQL = strSQL & " TIK.CNTER, "
        ' The LEFT JOIN keeps areas whose INPMAN has no staff row, and IsNull turns the missing
        ' name into '' so SetToStruct does not read a Null.
        strSQL = strSQL & " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        strSQL = strSQL & "FROM "
        strSQL = strSQL & " M27_TIKU AS TIK "
        strSQL = strSQL & "LEFT JOIN M29_TANTO AS TNT ON "
        ' The join also compares KAISYA_CD, so a staff code that belongs to another company is not
        ' matched.
        strSQL = strSQL & " TNT.TAN_CD = TIK.INPMAN AND "
        strSQL = strSQL & " TNT.KAISYA_CD = TIK.KAISYA_CD "


        strSQL = strSQL & "WHERE "
        ' When a code is given, its condition ends in AND and is followed by the company
        ' condition, which is always added. For example, PI_Cd A'1 becomes TIK.TIKU_CD = 'A''1'
        ' AND TIK.KAISYA_CD = '...'.
        If PI_Cd <> "" Then
            strSQL = strSQL & " TIK.TIKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If
        ' The company filter from the global gstrKaiCd is always applied; every query in this
        ' class filters or inserts on the same KAISYA_CD.
        strSQL = strSQL & " TIK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
        strSQL = strSQL & "ORDER BY TIK.TIKU_CD ASC "

        Return strSQL
    End Function
#End Region

#Region "  地区マスタデータ取得処理　GetOneTikuクラス"
    '********************************************************************************
    '*  処理概要        :   地区マスタデータの読み込みを構造体に返す
    '*  引数            :   ByVal PI_Cd           : 検索する地区コード
    '*                  :   ByRef PO_Data         : データを設定する構造体
    '*                  :   ByRef PO_ErrMsg       ：エラーメッセージ設定バッファ
    '*  戻値            :   Integer               ：  0=正常。　0以外エラー
    '*                  :                         ：15=データが取得できなかった
    '********************************************************************************
    Public Function GetOneTiku(ByVal PI_Cd As String,
                               ByRef PO_Data As MstDef.gtypBnr,
                               ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim com01Ret As Com01Err
        Dim ds As DataSet = Nothing
        Dim dr As DataRow

        Try
            PO_ErrMsg = ""
            ' PO_Data is initialized before anything else, so on a failure or a 15 result the
            ' caller gets an initialized value rather than stale data.
            PO_Data.Initialize()
            strSQL = ""
            ' Unlike GetTiku, this call passes the code as a filter, so an empty PI_Cd here still
            ' reads every area of the company.
            strSQL = FncMakeSqlRead(PI_Cd)

            '地区データ取得()
            ds = New DataSet
            com01Ret = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If com01Ret < 0 Then
                PO_ErrMsg = "地区マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If com01Ret = Com01Err.Inv Then
                intRtn = 15
                ds.Dispose()
                ds = Nothing
                Exit Try
            End If


            ' Only the first row, the lowest TIKU_CD, is used. This line runs only when the result
            ' was neither negative nor Inv, the no-row case handled above.
            dr = ds.Tables(0).Rows(0)
            Call SetToStruct(dr, PO_Data)


            ds.Dispose()
            ds = Nothing

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function
#End Region

#Region "  データ追加処理  FncInsertクラス"
    '********************************************************************************
    '*  処理概要        :   get構造体の内容で地区マスタに追加を行う
    '*  引数            :    Get構造体           
    '*  戻り値          :    0 ： 正常終了　                              
    '*                  :   <0 ： エラー
    '********************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As gtypBnr, _
                            ByRef PI_CanCommit As Boolean, _
                            ByRef PO_ErrMsg As String) As Integer

        ' -255 is the generic failure, -100 a duplicate key and -115 a lock conflict; the Finally
        ' block decides whether to roll back.
        Dim intRtn As Integer = -255
        ' blnTrn is set only after this method starts its own transaction and is cleared after
        ' commit, so the Finally block rolls back only a transaction this method opened.
        Dim blnTrn As Boolean = False               'Trueでこの関数に入ったときはトランザクション中
        Dim strSQL As String
        Dim intRecCnt As Integer
        Dim com01ret As Com01Err

        Try
            PO_ErrMsg = ""
            'トランザクション開始
            If PI_CanCommit = True Then
                com01ret = m_Com01.BeginTrans()
                If com01ret <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTrn = True
            End If

            '追加用SQL文作成()
            strSQL = ""

            strSQL = "INSERT INTO M27_TIKU ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " TIKU_CD, "
            strSQL = strSQL & " TIKU_NM, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN, "
            strSQL = strSQL & " CNTER "
            strSQL = strSQL & ") VALUES ("
            ' The company and area codes are written as quoted literals with single quotes
            ' doubled; for example, a code O'K becomes 'O''K'.
            strSQL = strSQL & "'" & Replace(gstrKaiCd, "'", "''") & "', "
            strSQL = strSQL & "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "
            ' The N prefix makes the name a Unicode string literal for SQL Server, so Japanese
            ' text is sent unchanged.
            strSQL = strSQL & "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "

            ' A TRK_YMD that is not empty, such as one formatted by SetToStruct, is inserted as
            ' given; an empty one is replaced by the server time from gcnnMain.GetSvrTime(False).
            ' MNT_YMD follows the same rule.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL = strSQL & "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL = strSQL & "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL = strSQL & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' CNTER starts at 0 on insert, and FncUpdate raises it by one on each successful
            ' update.
            strSQL = strSQL & "0 "
            strSQL = strSQL & ") "

            com01ret = m_Com01.RunSql(strSQL, intRecCnt)
            ' A duplicate key means another session inserted the same code first; -100 is also the
            ' code FncLockMyRec returns for a counter mismatch.
            If com01ret = Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_AddStruct.CD & "])"
                intRtn = -100
                Exit Try
            ElseIf com01ret = Com01Err.LockErr Then
                '他の処理等でロック中(リトライの必要あり)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_AddStruct.CD & "])"
                intRtn = -115
                Exit Try
            ElseIf com01ret <> 0 Then
                ' Any other RunSql failure keeps -255.
                PO_ErrMsg = "地区マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                ' blnTrn is cleared after Commit so the Finally block does not try to roll back a
                ' committed transaction.
                m_Com01.Commit()
                blnTrn = False
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name

        Finally
            ' Rolls back only when the insert failed and this method opened the transaction,
            ' including after a caught exception. A transaction owned by the caller is left for
            ' the caller to undo.
            If intRtn <> 0 And PI_CanCommit = True And blnTrn = True Then
                m_Com01.RollBack()
                blnTrn = False
            End If

        End Try
        Return intRtn

    End Function
#End Region

#Region "  データ更新処理  FncUpdateクラス"
    '********************************************************************************
    '*  処理概要        :   addDMの内容で地区マスタ更新を行う
    '*  引数            :         
    '*  戻り値          :    0 ： 正常終了
    '*                  :   0以外 ： エラー
    '********************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypBnr, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim blnTrn As Boolean = False           'Trueでこの関数に入ったときはトランザクション中
        Dim strSQL As String
        Dim intRecCnt As Integer                '処理件数
        Dim intLockRet As Integer
        Dim com01ret As Com01Err

        Try
            PO_ErrMsg = ""

            ' This method opens its own transaction only when PI_CanCommit is True, as in
            ' FncInsert.
            If PI_CanCommit = True Then
                com01ret = m_Com01.BeginTrans()
                If com01ret <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTrn = True
            End If

            '対象データをロック（更新ロックをかける）
            '（テーブルロックはトランザクションが終わるまでかかったまま）
            intLockRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' FncLockMyRec locks the row and compares PI_UpdStruct.CNTER with the stored counter;
            ' its code and message are passed straight through. For example, if this copy was read
            ' with CNTER 3 and another session has since updated the row to 4, the result is -100
            ' and nothing is written.
            If intLockRet <> 0 Then
                intRtn = intLockRet
                Exit Try
            End If

            '地区マスタ更新
            strSQL = ""
            ' Only TIKU_NM, MNT_YMD, INPMAN and CNTER change; TRK_YMD keeps the value it got on
            ' insert.
            strSQL = "UPDATE M27_TIKU SET "
            strSQL = strSQL & " TIKU_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL = strSQL & " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL = strSQL & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL = strSQL & " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' CNTER is raised inside SQL from its stored value. A caller holding 3 leaves the row
            ' at 4 and must read it again before its next update passes the counter check.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TIKU_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            '更新
            com01ret = m_Com01.RunSql(strSQL, intRecCnt)

            If com01ret = Com01Err.LockErr Then
                '他の処理等でロック中(リトライの必要あり)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_UpdStruct.CD & "])"
                intRtn = -115
                Exit Try
            ElseIf com01ret <> 0 Then
                'ＳＱＬ発行エラー
                PO_ErrMsg = "地区マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf intRecCnt <> 1 Then
                'この時点で更新対象レコードなしは排他エラー
                PO_ErrMsg = "更新データがありませんでした。"
                ' Any affected-row count other than one keeps -255 with this message, so the
                ' Finally block rolls back when this method owns the transaction.
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrn = False
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        Finally
            ' Same rollback rule as FncInsert. A failed lock also ends here, and rolling back this
            ' method's own transaction releases the UPDLOCK taken by FncLockMyRec.
            If intRtn <> 0 And PI_CanCommit = True And blnTrn = True Then
                m_Com01.RollBack()
                blnTrn = False
            End If

        End Try

        Return intRtn
    End Function
#End Region

#Region "  データ削除処理  FncDeleteクラス"
    '********************************************************************************
    '*  処理概要        :   引数で渡された削除データで地区マスタデータを削除する
    '*  引数            :   ByVal PI_Cd             ：削除する地区コード
    '*  戻り値          :   0 ： 正常終了
    '*                  :   0以外 ： エラー
    '********************************************************************************
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim blnTrn As Boolean = False               'Trueでこの関数に入ったときはトランザクション中
        Dim strSQL As String
        Dim intRecCnt As Integer
        Dim intLockRet As Integer
        Dim intChkRet As Integer                    '使用チェック戻り値
        Dim com01ret As Com01Err

        Try
            PO_ErrMsg = ""

            ' The usage check runs before the transaction and the lock. It returns 0 only when
            ' none of the seven tables holds the code, and -255 otherwise, so this exits with -255
            ' and the check's message.
            intChkRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If intChkRet < 0 Then
                Exit Try
            End If

            If intChkRet = 15 Then
                '使用されているので削除できない
                intRtn = -105
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                ' This method opens its own transaction only when PI_CanCommit is True.
                com01ret = m_Com01.BeginTrans()
                If com01ret <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTrn = True
            End If

            '対象データをロック（更新ロックをかける）
            '（テーブルロックはトランザクションが終わるまでかかったまま）
            intLockRet = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' -1 skips the counter comparison, so delete only needs the row to exist and be
            ' lockable; a row that is already deleted gives -150.
            If intLockRet <> 0 Then
                intRtn = intLockRet
                Exit Try
            End If

            '地区マスタ削除
            strSQL = ""
            ' Both code and company must match. intRecCnt is not tested afterwards, because the
            ' lock above has already found the row.
            strSQL = "DELETE FROM M27_TIKU "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TIKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            '更新
            com01ret = m_Com01.RunSql(strSQL, intRecCnt)

            ' Error codes follow FncUpdate: -115 for a lock conflict and -255 for other failures;
            ' the messages reuse the update wording.
            If com01ret = Com01Err.LockErr Then
                '他の処理等でロック中(リトライの必要あり)
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                intRtn = -115
                Exit Try
            ElseIf com01ret <> 0 Then
                'ＳＱＬ発行エラー
                PO_ErrMsg = "地区マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrn = False
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        Finally
            ' Same rollback rule as FncInsert and FncUpdate.
            If intRtn <> 0 And PI_CanCommit = True And blnTrn = True Then
                m_Com01.RollBack()
                blnTrn = False
            End If

        End Try

        Return intRtn
    End Function

#End Region

#Region "  更新用レコードのロック  FncLockMyRecクラス"
    '********************************************************************************
    ' 処理概要        :   ロックチェックを行い、必要ならばロックをかける
    ' 引数            ：  ByVal PI_Cd         :ロックをかけるレコードの地区コード
    ' 　　            ;   ByRef PO_ErrMsg     :エラーメッセージ設定バッファ
    ' 　　　　        ;   PI_OldCnter　　　　　　　：[省略可]
    ' 　　　　        ;                             -1：指定なし　カウンタの比較を行わない
    ' 　　　　        ;                             それ以外：　比較するカウンタの値
    ' 　　　　        ;                             DBのカウンタがこの値と異った場合に排他エラー

    ' 戻り値　　　　  ：  0=正常
    ' 　　　　        :  -100=排他エラー
    ' 　　　　        :  -150=削除済み
    ' 　　　　        :  上記以外=その他のエラー
    '********************************************************************************
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                        ByRef PO_ErrMsg As String, _
                                        Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' -255 stays for the Case Else path and the exception path.
        Dim intRtn As Integer = -255

        Dim strSQL As String                'SQL文格納バッファ
        Dim com01ret As Com01Err            'Com01関数戻り値格納
        Dim ds As DataSet = Nothing       'データ受け取り用DataSet

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' UPDLOCK holds an update lock on the matched row until the surrounding transaction
            ' ends, so another session locking the same area waits or fails until this one commits
            ' or rolls back. Outside a transaction, the lock lasts only for this statement.
            strSQL = ""

            'SQL文編集
            strSQL = "SELECT CNTER FROM M27_TIKU WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TIKU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            ds = New DataSet
            com01ret = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' The ExecuteAdapter result maps to this method's codes: Ok leads to the counter
            ' check, Inv to -150, LockErr to -115, and anything else to -255.
            Select Case com01ret
                'ロック成功
                Case Com01Err.Ok

                    ' -1 skips the comparison; otherwise the first row's CNTER must equal the
                    ' caller's value. For example, caller 5 and database 5 passes, while caller 5
                    ' and database 6 gives -100.
                    If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                        'カウンタチェックＯＫ
                        '更新・削除処理へ
                    Else
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                        intRtn = -100
                        Exit Try
                    End If

                'ロック失敗（更新・削除対象なし)
                Case Com01Err.Inv
                    'ロックできない（既に削除されている)
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                    intRtn = -150
                    Exit Try

                'キーエラー,タイムアウト等でロック失敗（要リトライ)
                Case Com01Err.LockErr
                    'ロックできない（キーエラー，タイムアウト等）
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                    intRtn = -115
                    Exit Try

                'その他のエラー
                Case Else
                    'ロックできない
                    PO_ErrMsg = "地区マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(地区マスタ　地区コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            ' The Ok path disposes here; the error exits rely on the Finally block.
            ds.Dispose()
            ds = Nothing

            intRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
            & vbCrLf _
            & sf.GetMethod.ReflectedType.ToString & vbCrLf _
            & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function
#End Region

#Region " 地区マスタ　使用チェック処理"
    '********************************************************************************
    '   処理概要    削除できる状態であるかを使用チェックする
    '   引数        String              : 削除する地区コード
    '　　　　　　　　String　(参照渡し) : エラーメッセージ格納用
    '   戻り値      Integer             : 0:正常終了 
    '********************************************************************************
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String
        Dim comReturn As Com01Err
        Dim intRtn As Integer = -255
        Dim ds As DataSet = Nothing

        'チェック対象をリストにする
        Dim DelCheck As typDelCheck
        ' Each entry names a table, the label used in the message, and the column compared with
        ' the area code. Checking one more table that refers to areas means adding one entry here.
        Dim DelCheckList As New List(Of typDelCheck)

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '使用チェックのテーブルを追加していく
            DelCheck = New typDelCheck
            ' Tables are checked in the order they are added, and the first one that holds the
            ' code ends the check, so the message names only that table.
            DelCheck.SetValue("D01_MIT_HD", "見積データ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D06_JYU_HD", "受注データ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D11_URI_HD", "売上データ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D21_HTU_HD", "発注データ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("D31_SIR_HD", "仕入データ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("M32_TOKSK", "得意先マスタ", "TIKU_CD")
            DelCheckList.Add(DelCheck)

            DelCheck = New typDelCheck
            DelCheck.SetValue("M42_SIRSK", "仕入先マスタ", "TIKU_CD")
            DelCheckList.Add(DelCheck)


            For i As Integer = 0 To DelCheckList.Count - 1

                'SQL文の作成
                strSql = ""
                ' Table and column names come from the fixed list above and are inserted without
                ' quotes; only the code and company values are quoted, with single quotes doubled.
                strSql = "SELECT " & DelCheckList(i).ColNm & " FROM " & DelCheckList(i).tblNm & " WHERE "
                strSql = strSql & DelCheckList(i).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                strSql = strSql & " AND KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                'データセット生成
                ds = New DataSet
                'SQL文の実行
                comReturn = m_Com01.ExecuteAdapter(strSql, ds, "")
                ' Here 0 means at least one row came back, so the code is in use; Inv means no
                ' row, and the loop moves on to the next table.
                If comReturn = 0 Then
                    '1レコードでも取得できたら使用されているのでエラー終了
                    PO_ErrMsg = "この地区は使用されているため削除できません" _
                                & "(" & DelCheckList(i).tblJpnNm & "　地区コード[" & PI_DelCd & "])"
                    Exit Try
                ElseIf comReturn <> Com01Err.Inv Then
                    'Invでなかったときはエラー
                    PO_ErrMsg = "使用チェックに失敗しました" _
                                    & "(" & DelCheckList(i).tblJpnNm & "　地区コード[" & PI_DelCd & "])"
                    ' Any other result also stops the check. The method then returns -255, the
                    ' same as in the in-use case, so only PO_ErrMsg tells the two cases apart.
                    Exit Try
                End If

                ds.Dispose()
                ds = Nothing

            Next

            ' 0 is reached only after all seven tables returned Inv.
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf _
                        & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name
        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Describes one usage check for FncDeleteCheck: the table to search, the label shown in the
    ''' message, and the column compared with the area code.
    ''' </summary>
    Private Structure typDelCheck
        Dim tblNm As String
        Dim tblJpnNm As String
        Dim ColNm As String

        ''' <summary>
        ''' Sets all three fields in one call, so each list entry in FncDeleteCheck is filled with a
        ''' single line.
        ''' </summary>
        Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            Me.tblNm = PI_tblNm
            Me.tblJpnNm = PI_JpnNm
            Me.ColNm = PI_ColNm
        End Sub

    End Structure

#End Region

End Class
