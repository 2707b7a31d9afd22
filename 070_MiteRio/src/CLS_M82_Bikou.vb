' Reads, inserts, updates and deletes rows of the M82_BIKOU remark master for the company code in
' gstrKaiCd, all through the Com01 object passed to the constructor. The read functions share one
' SELECT built by FncMakeSqlRead, which left-joins M29_TANTO to add the inputter's remark, and
' SetToStruct copies each row into a gtypBnr. FncUpdate and FncDelete first call FncLockMyRec
' inside their transaction to hold the row under an update lock; FncUpdate also compares the CNTER
' counter the caller read earlier. Each function returns 0 on success and -255 by default on
' failure, with other codes for specific cases. Each catches its own exceptions and reports them
' through PO_ErrMsg.
Imports System.Data.SqlClient
Imports LornefenFkCm.Com01Def
Imports LornefenFkCm.FKConst

Public Class CLS_M82_Bikou
    Private Const C_CLASS_NAME As String = "CLS_M82_Bikou"
    ''' <summary>
    ''' Database access object used by every query in this class; transactions begun on it are
    ''' committed or rolled back on the same object.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Unlike the data functions, which report through return codes, the constructor throws, so
        ' every later m_Com01 call has an object to use.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M82_Bikou初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' 備考データの取得
    ''' </summary>
    ''' <param name="PO_DataList">(OUT) 取得結果</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns>0：読み込み成功  0以外：読み込み失敗</returns>
    ''' <remarks></remarks>
    Public Function GetBikou(ByRef PO_DataList As List(Of MstDef.gtypBnr), _
                             ByRef PO_ErrMsg As String) As Integer

        ' Loads all remarks of the current company into the caller's list in code order; returns 0
        ' with rows, 15 when the adapter reports Inv (handled as no matching rows), and -255 on
        ' argument error, read failure or exception.
        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As String

        Dim dsFind As DataSet = Nothing
        ' One struct is reused for every row; because gtypBnr is a structure, Add stores a copy,
        ' so each list entry keeps its own values after typData is overwritten.
        Dim typData As New MstDef.gtypBnr

        '返り値初期化
        GetBikou = -255

        ' The result stays at -255 on every path that leaves through Exit Try or an exception, so
        ' only the explicit assignments mark success (0) or no data (15).
        Try
            '初期化
            PO_ErrMsg = ""

            '引数チェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "備考データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before reading, so on the Inv path the caller gets an empty list with 15,
            ' and a failure after this point leaves the list empty or partly filled.
            PO_DataList.Clear()
            strSQL = ""
            '備考データの読み込みSQL文の作成
            strSQL = FncMakeSqlRead("")

            '読み込み実行()
            dsFind = New DataSet
            ' Negative results are failures; the Inv value is treated as a successful read with no
            ' rows.
            iRtn = m_Com01.ExecuteAdapter(strSQL, dsFind, "")
            If iRtn < 0 Then
                '読み込み失敗
                PO_ErrMsg = "備考マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                '該当する備考なし
                GetBikou = 15

                'オブジェクト破棄
                dsFind.Dispose()
                ' Setting it to Nothing after disposing keeps the Finally block from disposing it
                ' again.
                dsFind = Nothing

                Exit Try
            End If

            '読み込み成功
            With dsFind.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    '構造体セット
                    SetToStruct(.Rows(i), typData)

                    PO_DataList.Add(typData)
                Next
            End With

            'オブジェクト破棄
            dsFind.Dispose()
            dsFind = Nothing

            GetBikou = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            ' GetFrame(0) of a new StackTrace is the current method, so the message is the
            ' exception text followed by this class's type name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            'エラー時の後処理
            Try
                ' Disposes the DataSet on the paths that left before the explicit disposal; errors
                ' here are swallowed so cleanup cannot replace the result or message.
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' データベースから取得した値を構造体にセットする
    ''' </summary>
    ''' <param name="PI_DataRow">データレコード</param>
    ''' <param name="PO_Struct">書き込み先構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' Initialize first sets KBN to "" and KousinSiji to Skip, which no column fills, and CNTER
        ' to -1, which the CNTER column then replaces.
        PO_Struct.Initialize()

        With PI_DataRow
            '見やすくするために値を変数に入れる
            PO_Struct.CD = .Item("BIKOU_CD")
            PO_Struct.NM = .Item("BIKOU_NM")
            PO_Struct.NM2 = .Item("BIKOU_NM2")
            ' Both dates use the invariant culture and a 24-hour pattern, so the text does not
            ' depend on regional settings; FncInsert and FncUpdate write such strings back
            ' unchanged when they are not empty.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' INPMAN_RM comes from the joined person table, where IsNull turns a missing match
            ' into an empty string.
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub

    ''' <summary>
    ''' 備考データの取得
    ''' </summary>
    ''' <param name="PO_Ds">(OUT) 取得データセット</param>
    ''' <param name="PI_TableNm">(IN)  取得データセットに設定するテーブル名</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns> 0：読み込み成功  0以外：読み込み失敗</returns>
    ''' <remarks></remarks>
    Public Function GetBikou(ByRef PO_Ds As DataSet, _
                                ByRef PI_TableNm As String, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Runs the same query as the list overload but leaves the rows in the caller's DataSet
        ' under PI_TableNm. The results are 0 on success, 15 for Inv and -255 otherwise. The
        ' DataSet belongs to the caller, so it is never disposed here.
        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As String

        '返り値初期化
        GetBikou = -255

        Try
            '初期化
            PO_ErrMsg = ""

            '引数チェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "備考データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSQL = ""
            '備考データの読み込みSQL文の作成
            strSQL = FncMakeSqlRead("")

            iRtn = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If iRtn < 0 Then
                '読み込み失敗
                PO_ErrMsg = "備考マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                '該当する備考なし
                GetBikou = 15
                Exit Try
            End If

            '読み込み成功
            GetBikou = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' SQL文の作成(備考データの読み込み用)
    ''' </summary>
    ''' <param name="PI_Cd">(IN)取り出す備考コード("" = 全件)</param>
    ''' <returns>作成したSQL文</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        ' An empty PI_Cd reads every remark of the company. A non-empty code adds a BIKOU_CD
        ' condition ending in AND before the company condition. The WHERE therefore always ends
        ' with the KAISYA_CD test.
        Dim strWk As String = ""

        strWk = ""
        strWk = "SELECT "
        strWk += " BIK.BIKOU_CD, "
        strWk += " BIK.BIKOU_NM, "
        strWk += " BIK.BIKOU_NM2, "
        strWk += " BIK.TRK_YMD, "
        strWk += " BIK.MNT_YMD, "

        strWk += " BIK.INPMAN, "
        strWk += " BIK.CNTER, "

        strWk += " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "

        strWk += "FROM "
        strWk += " M82_BIKOU AS BIK "

        ' The LEFT JOIN matches on both person code and company, so it keeps remarks whose INPMAN
        ' has no matching person.
        strWk += "LEFT JOIN M29_TANTO AS TNT ON "
        strWk += " TNT.TAN_CD = BIK.INPMAN AND "
        strWk += " TNT.KAISYA_CD = BIK.KAISYA_CD "

        strWk += "WHERE "
        If PI_Cd <> "" Then
            ' Single quotes in the code are doubled, so A'B becomes the literal 'A''B'.
            strWk += " BIK.BIKOU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If
        strWk += " BIK.KAISYA_CD = '" & gstrKaiCd & "' "

        strWk += "ORDER BY BIK.BIKOU_CD ASC "

        Return strWk

    End Function

    ''' <summary>
    ''' 指定された備考データの読み込み
    ''' </summary>
    ''' <param name="PO_Data">(OUT) 取得結果</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns>0：読み込み成功  0以外：読み込み失敗</returns>
    ''' <remarks></remarks>
    Public Function GetOneBikou(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Reads one remark by code with the shared SQL, returning 0, 15 for Inv, or -255. PO_Data
        ' is initialized first, so on the no-data and read-failure paths it holds the defaults:
        ' empty strings and CNTER -1.
        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsFind As DataSet = Nothing

        '返り値初期化
        GetOneBikou = -255

        Try
            '初期化
            PO_ErrMsg = ""
            '構造体の初期化
            PO_Data.Initialize()

            strSQL = ""
            ' With an empty PI_Cd the query returns every remark, and only the first, which has
            ' the lowest code, is copied.
            strSQL = FncMakeSqlRead(PI_Cd)

            '読込用データセット初期化
            dsFind = New DataSet

            '読み込み実行
            iRtn = m_Com01.ExecuteAdapter(strSQL, dsFind, "")

            If iRtn < 0 Then
                '読み込み失敗
                PO_ErrMsg = "備考マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                '該当する備考なし
                GetOneBikou = 15

                'オブジェクト破棄
                dsFind.Dispose()
                dsFind = Nothing

                Exit Try
            End If

            '構造体に値セット
            SetToStruct(dsFind.Tables(0).Rows(0), PO_Data)

            'オブジェクト破棄
            dsFind.Dispose()
            dsFind = Nothing

            GetOneBikou = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            'エラー時の後処理
            Try
                If Not dsFind Is Nothing Then
                    dsFind.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 備考データの登録
    ''' </summary>
    ''' <param name="PI_AddStruct">登録する内容</param>
    ''' <param name="PI_CanCommit">(IN) False:トランザクションを使用しない True:トランザクションを使用する</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns>0：正常終了  0以外：異常終了</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Inserts one remark for the current company. When PI_CanCommit is True it opens and
        ' commits its own transaction; otherwise the statement runs in whatever transaction the
        ' caller holds. Returns 0, -100 for a duplicate primary key, -115 for a lock error, or
        ' -255 otherwise.
        Dim iRtn As Com01Def.Com01Err
        Dim blnTrans As Boolean = False
        Dim strSQL As String

        '戻り値初期化
        FncInsert = -255

        Try
            '初期化
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                iRtn = m_Com01.BeginTrans()
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Records that this call owns an open transaction, so Finally rolls back only a
                ' transaction it began.
                blnTrans = True
            End If

            strSQL = ""
            'インサートSQL文の作成
            strSQL = "INSERT INTO M82_BIKOU ("
            strSQL += " KAISYA_CD, "
            strSQL += " BIKOU_CD, "
            strSQL += " BIKOU_NM, "
            strSQL += " BIKOU_NM2, "
            strSQL += " TRK_YMD, "
            strSQL += " MNT_YMD, "
            strSQL += " INPMAN, "
            strSQL += " CNTER "
            strSQL += ") VALUES ("
            strSQL += "'" & gstrKaiCd & "', "
            strSQL += "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "
            '文字の''をエスケープ
            strSQL += "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "
            strSQL += "N'" & Com06_ForSql(PI_AddStruct.NM2, False) & "', "

            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL += "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                ' An empty date string means "not given" and takes the server time from
                ' gcnnMain.GetSvrTime; the same rule applies to MNT_YMD below.
                strSQL += " '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL += "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL += " '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            strSQL += "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "

            ' A new row starts with CNTER 0; each FncUpdate adds 1, and FncLockMyRec compares the
            ' stored value with the one the caller read.
            strSQL += "0 "
            strSQL += ") "

            '登録処理実行
            iRtn = m_Com01.RunSql(strSQL, 0)
            ' Only the result code decides success here; the affected-row count is not checked for
            ' inserts.
            If iRtn = Com01Def.Com01Err.PrKeyErr Then
                'データが重複している場合、変更するようメッセージを表示して終了
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_AddStruct.CD & "])"
                FncInsert = -100
                Exit Try

            ElseIf iRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_AddStruct.CD & "])"
                FncInsert = -115
                Exit Try

            ElseIf iRtn <> 0 Then
                PO_ErrMsg = "備考マスタの追加に失敗しました。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            'トランザクション中ならコミット
            If PI_CanCommit = True Then
                ' blnTrans is cleared only after Commit returns, so an exception inside Commit
                ' leaves it True and Finally rolls back.
                m_Com01.Commit()
                blnTrans = False
            End If

            FncInsert = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            ' Rolls back only when the result is non-zero and this call started the transaction;
            ' with PI_CanCommit False, a failure is left to the caller's transaction handling.
            If FncInsert <> 0 And PI_CanCommit = True And blnTrans = True Then
                '失敗ならロールバック
                m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 備考データの更新
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新する内容(CNTER = -1 なら 排他チェックを行わない)</param>
    ''' <param name="PI_CanCommit">(IN) False:トランザクションを使用しない True:トランザクションを使用する</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns>0：正常終了  0以外：異常終了</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, _
                               ByRef PI_CanCommit As Boolean, _
                               ByRef PO_ErrMsg As String) As Integer

        ' Updates the names, MNT_YMD and INPMAN of one remark and increments CNTER, after
        ' FncLockMyRec has locked the row and checked PI_UpdStruct.CNTER. A CNTER of -1 skips that
        ' check. Returns the lock's code (-100 conflict, -150 deleted, -255), -115 for a lock
        ' error, or -255.
        Dim iRtn As Com01Def.Com01Err
        Dim blnTrans As Boolean = False
        Dim strSQL As String
        Dim iUpdNum As Integer
        Dim iLockReturn As Integer

        '戻り値初期化
        FncUpdate = -255

        Try
            '初期化
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                iRtn = m_Com01.BeginTrans()
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTrans = True
            End If

            ' The lock is taken after the transaction opens, so the row stays reserved until
            ' Commit or RollBack. For example, if the caller read CNTER 3 and another terminal has
            ' since raised it to 4, the lock returns -100 and nothing is updated.
            iLockReturn = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If iLockReturn <> 0 Then
                ' Passing the lock result through lets the caller tell a conflict (-100) from a
                ' deleted row (-150).
                FncUpdate = iLockReturn
                Exit Try
            End If

            '更新処理実行
            strSQL = ""
            'アップデートSQL文の作成
            strSQL = "UPDATE M82_BIKOU SET "
            strSQL += " BIKOU_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            strSQL += " BIKOU_NM2 = N'" & Com06_ForSql(PI_UpdStruct.NM2, False) & "', "

            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL += " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL += " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL += " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "

            ''CNTERをプラス1する
            strSQL += " CNTER = (CNTER + 1) "
            strSQL += "WHERE "
            strSQL += " BIKOU_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            '更新処理実行
            iRtn = m_Com01.RunSql(strSQL, iUpdNum)

            If iRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_UpdStruct.CD & "])"
                FncUpdate = -115
                Exit Try

            ElseIf iRtn <> 0 Then
                PO_ErrMsg = "備考マスタの更新に失敗しました。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_UpdStruct.CD & "])"
                Exit Try

            ElseIf iUpdNum <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            'トランザクション中ならコミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrans = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        Finally
            If FncUpdate <> 0 And PI_CanCommit = True And blnTrans = True Then
                '失敗ならロールバック
                m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 備考マスタのデータの削除 
    ''' </summary>
    ''' <param name="PI_Cd">(IN) 削除する明細を持つ備考コード</param>
    ''' <param name="PI_CanCommit">(IN) False:トランザクションを使用しない True:トランザクションを使用する</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーメッセージ</param>
    ''' <returns>0：正常終了  0以外：異常終了</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Deletes one remark after locking it. The lock is called with -1, so only existence and
        ' the lock are checked, not CNTER. Returns the lock's codes, -115 for a lock error, or
        ' -255; the deleted-row count is not checked.
        Dim iRtn As Com01Def.Com01Err
        Dim blnTrans As Boolean = False
        Dim strSQL As String
        Dim iLockReturn As Integer

        '返り値初期化
        FncDelete = -255

        Try
            '初期化
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                iRtn = m_Com01.BeginTrans()
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnTrans = True
            End If

            ' A row already deleted elsewhere makes this return -150 before the DELETE runs.
            iLockReturn = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If iLockReturn <> 0 Then
                FncDelete = iLockReturn
                Exit Try
            End If

            strSQL = ""
            strSQL = "DELETE FROM M82_BIKOU "
            strSQL += "WHERE "
            strSQL += " BIKOU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            iRtn = m_Com01.RunSql(strSQL, 0)

            If iRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try

            ElseIf iRtn <> 0 Then
                PO_ErrMsg = "備考マスタの更新に失敗しました。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_Cd & "])"
                Exit Try
            End If

            'トランザクション中ならコミット
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnTrans = False
            End If

            '正常終了 = 0
            FncDelete = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            If FncDelete <> 0 And PI_CanCommit = True And blnTrans = True Then
                '失敗ならロールバック
                m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 備考データのロック
    ''' </summary>
    ''' <param name="PI_Cd">(IN)ロックする備考コード</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0：成功  -100：排他エラー  -150：他端末削除済み  -255：その他のエラー</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Reads CNTER WITH (UPDLOCK) so the row stays reserved for the rest of the surrounding
        ' transaction. Returns 0 when locked and unchanged, -100 on a counter mismatch, -150 when
        ' the adapter reports Inv, and -255 with a message on a lock error or other failure.
        Dim iRtn As Com01Def.Com01Err
        Dim strSQL As String

        Dim ds As DataSet = Nothing

        '戻り値初期化
        FncLockMyRec = -255

        Try

            '初期化
            PO_ErrMsg = ""

            strSQL = ""
            '備考データの読み込みSQL文の作成
            strSQL = "SELECT CNTER FROM M82_BIKOU WITH (UPDLOCK) "
            strSQL += "WHERE "
            strSQL += " BIKOU_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            '読込
            ds = New DataSet
            iRtn = m_Com01.ExecuteAdapter(strSQL, ds, "")

            If iRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_Cd & "])"

            ElseIf iRtn = Com01Def.Com01Err.Ok Then
                'ロックできたら競合チェック
                If PI_OldCnter <> -1 Then
                    ' Only row 0 is checked: with PI_OldCnter 3, a stored 3 passes and a stored 4
                    ' returns -100.
                    If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末から更新処理が行われています。"
                        PO_ErrMsg += "(備考マスタ　備考コード[" & PI_Cd & "])"
                        ' Exit Try skips the explicit disposal here; the Finally block disposes ds
                        ' instead.
                        FncLockMyRec = -100
                        Exit Try
                    End If
                End If

                '読み込み成功
                ds.Dispose()
                ds = Nothing

                FncLockMyRec = 0

            ElseIf iRtn = Com01Def.Com01Err.Inv Then
                '該当する備考なし
                PO_ErrMsg = "他の端末により削除されています。"
                PO_ErrMsg += "(備考マスタ　備考コード[" & PI_Cd & "])"
                FncLockMyRec = -150
            Else
                PO_ErrMsg = "備考マスタのロックに失敗しました。"
                PO_ErrMsg += "(備考マスタ　備考コード=" & PI_Cd & ")"
            End If

        Catch ex As Exception
            Dim stTrace As New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            'エラー時の後処理
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If

            Catch ex As Exception
            End Try

        End Try
    End Function

End Class
