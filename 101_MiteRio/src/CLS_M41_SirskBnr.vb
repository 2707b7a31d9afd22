' Reads and maintains rows of M41_SIRSK_BNR through the Com01 object given to the constructor,
' always filtering on or writing KAISYA_CD from FK01.gstrKaiCd. Reads share one SELECT built by
' FncMakeSqlRead; rows are either mapped into MstDef.gtypBnr by SetToStruct or handed back in the
' caller's DataSet. Writes follow a fixed order: optionally begin a transaction, lock the row with
' FncLockMyRec (which can also compare the CNTER update counter), run the statement, then commit,
' or roll back in Finally. Deletes first ask FncDeleteCheck whether M42_SIRSK still uses the code.
' Public methods report outcomes as integer codes plus a message in PO_ErrMsg, catching exceptions
' into that message; only the constructor throws.
Option Strict On
Option Explicit On

Public Class CLS_M41_SirskBnr

    '-----------------------------------------------------------------------------------------------------------------
    ' 定数定義
    '-----------------------------------------------------------------------------------------------------------------
    Private Const C_CLASS_NAME As String = "CLS_M41_SirskBnr"   'クラス名

    '-----------------------------------------------------------------------------------------------------------------
    ' 変数定義
    '-----------------------------------------------------------------------------------------------------------------
    Public Database As Com01

    '-----------------------------------------------------------------------------------------------------------------
    ' 初期処理
    '-----------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)

        '共通クラスの初期化
        If PI_Com01 Is Nothing Then
            ' Rejecting Nothing here lets every later method call Database without its own null
            ' check.
            Throw New Exception("CLS_M41_SirskBnr初期化エラー  PI_Com01がNothingです")
        Else
            Database = PI_Com01
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタからデータ取得
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function GetSirskBnr(ByVal PI_Kbn As String, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 with PO_DataList refilled in category then code order, 15 when no rows match
        ' (list left empty), or -255 with PO_ErrMsg set; an empty PI_Kbn drops the category filter
        ' so every category of the company is returned.
        Dim SqlStr As String
        Dim com01ret As Com01Def.Com01Err
        Dim DataSet As DataSet = Nothing
        ' One struct variable serves every row; SetToStruct initialises and refills it before each
        ' Add.
        Dim stTypBnr As New MstDef.gtypBnr

        'リターン値の初期化
        GetSirskBnr = -255

        Try
            PO_ErrMsg = ""

            'チェック
            If PO_DataList Is Nothing Then
                ' The caller must create the list; Nothing is reported with return -255 and no
                ' query is run.
                PO_ErrMsg = "仕入先分類データを設定するリストがNothingです"
                Exit Try
            Else
                ' Clearing before the query means a failure or empty result leaves the list empty
                ' instead of holding earlier rows.
                PO_DataList.Clear()
            End If

            'SQL文の作成
            SqlStr = ""
            SqlStr = FncMakeSqlRead(PI_Kbn, "")

            'SQL文の実行
            DataSet = New DataSet
            ' An empty table name is passed, and the rows are then read through Tables(0).
            com01ret = Database.ExecuteAdapter(SqlStr, DataSet, "")

            '読込に失敗した場合
            If com01ret < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの読み込みに失敗しました。"
                Exit Try

                'データがない場合
            ElseIf com01ret = Com01Def.Com01Err.Inv Then
                GetSirskBnr = 15

                ' Disposing and setting Nothing here keeps the Finally block from disposing the
                ' same DataSet again.
                DataSet.Dispose()
                DataSet = Nothing

                Exit Try

                'その他の場合は、正常
            Else
                '取得データ分ループ
                For intIndex As Integer = 0 To DataSet.Tables(0).Rows.Count - 1

                    '構造体にデータを移す
                    Call SetToStruct(DataSet.Tables(0).Rows(intIndex), stTypBnr)

                    '結果格納用のリストにデータを移す
                    PO_DataList.Add(stTypBnr)

                Next

                'データセットを閉じる
                DataSet.Dispose()
                DataSet = Nothing

                GetSirskBnr = 0
            End If

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name

        Finally
            Try
                If Not DataSet Is Nothing Then
                    DataSet.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : データの構造体をセットする関数
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' Resetting first ensures nothing from a previously mapped row carries over into this one.
        PO_Struct.Initialize()

        ' Column names must match those selected in FncMakeSqlRead; INPMAN_RM is never NULL there
        ' because of IsNull, while a NULL in another column would make its CType throw, which the
        ' calling method's Catch turns into PO_ErrMsg.
        With PI_DataRow
            PO_Struct.KBN = CType(.Item("SIRSK_BNR_KBN"), String)
            PO_Struct.CD = CType(.Item("SIRSK_BNR_CD"), String)
            PO_Struct.NM = CType(.Item("SIRSK_BNR_NM"), String)
            ' InvariantInfo keeps '/' and ':' as written whatever the machine culture, so a time
            ' of 14:05 becomes 14:05:00 after the date part; FncInsert and FncUpdate write such
            ' non-empty strings back unchanged.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)
            PO_Struct.INPMAN_RM = CType(.Item("INPMAN_RM"), String)
            ' Kept so the caller can hand it back through FncUpdate to FncLockMyRec for the
            ' version check.
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)
        End With
    End Sub


    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタからデータ取得
    ' 作成      : 2021/10/18
    '-----------------------------------------------------------------------------------------------------------------
    Public Function GetSirskBnr(ByRef PI_Kbn As String, ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Fills the caller's DataSet under the table name PI_TableNm instead of mapping rows; the
        ' caller owns and disposes it, so there is no Finally here. Return codes match the list
        ' overload: 0, 15 for no rows, -255 on error.
        Dim SqlStr As String
        Dim com01ret As Com01Def.Com01Err

        'リターン値の初期化
        GetSirskBnr = -255

        Try
            PO_ErrMsg = ""

            'チェック
            If PO_Ds Is Nothing Then
                ' A missing DataSet returns -255; unlike the list overload, an existing one is not
                ' cleared before filling.
                PO_ErrMsg = "仕入先分類データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文の作成
            SqlStr = ""
            SqlStr = FncMakeSqlRead(PI_Kbn, "")

            'SQL文の実行
            com01ret = Database.ExecuteAdapter(SqlStr, PO_Ds, PI_TableNm)

            '読込に失敗した場合
            If com01ret < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの読み込みに失敗しました。"
                Exit Try

                'データがない場合
            ElseIf com01ret = Com01Def.Com01Err.Inv Then
                GetSirskBnr = 15

                Exit Try

                'その他の場合は、正常
            Else
                GetSirskBnr = 0
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name

        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 一覧表示用のＳＱＬ文を作成する関数
    ' 
    ' 返り値    : 作成したＳＱＬ文
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Private Function FncMakeSqlRead(ByVal PI_Kbn As String, ByVal PI_Cd As String) As String

        ' Builds the single SELECT used by both GetSirskBnr overloads and GetOneSirskBnr; an empty
        ' PI_Kbn or PI_Cd simply omits that condition.
        Dim strSqlStr As String

        strSqlStr = ""

        '仕入先分類マスタからデータ取得
        strSqlStr = ""
        strSqlStr = "SELECT "
        strSqlStr += " SKB.SIRSK_BNR_KBN, "
        strSqlStr += " SKB.SIRSK_BNR_CD, "
        strSqlStr += " SKB.SIRSK_BNR_NM, "
        strSqlStr += " SKB.TRK_YMD, "
        strSqlStr += " SKB.MNT_YMD, "
        strSqlStr += " SKB.INPMAN, "
        strSqlStr += " SKB.CNTER, "
        ' IsNull turns a NULL or unmatched staff name from the LEFT JOIN into '', so INPMAN_RM can
        ' be read as a String.
        strSqlStr += " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        strSqlStr += "FROM "
        strSqlStr += " M41_SIRSK_BNR AS SKB "

        ' A LEFT JOIN keeps classification rows whose INPMAN has no M29_TANTO entry; joining on
        ' KAISYA_CD as well prevents matching staff of another company.
        strSqlStr += "LEFT JOIN M29_TANTO AS TNT ON "
        strSqlStr += " TNT.TAN_CD = SKB.INPMAN AND "
        strSqlStr += " TNT.KAISYA_CD = SKB.KAISYA_CD "

        ' Each optional condition ends in ' AND ' and the company condition always comes last, so
        ' the clause is complete with any mix of options. Example: PI_Kbn '2', PI_Cd '' gives
        ' WHERE SKB.SIRSK_BNR_KBN = '2' AND SKB.KAISYA_CD = '…' ORDER BY ….
        strSqlStr += "WHERE "
        '仕入先分類区分指定
        If PI_Kbn <> "" Then
            ' Single quotes are doubled, so a value such as O'K becomes 'O''K' inside the literal.
            strSqlStr += " SKB.SIRSK_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "
        End If

        '仕入先分類コード指定
        If PI_Cd <> "" Then
            strSqlStr += " SKB.SIRSK_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If

        '会社コード
        strSqlStr += " SKB.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        ' Sorting by category then code fixes the list order and decides which row GetOneSirskBnr
        ' takes as Rows(0).
        strSqlStr += "ORDER BY SKB.SIRSK_BNR_KBN, SKB.SIRSK_BNR_CD ASC "

        Return strSqlStr

    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : データを読み込む関数
    ' 
    ' 返り値    : -255：エラー
    '              0：データを取得しました
    '             15：データがありません
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function GetOneSirskBnr(ByVal PI_Kbn As String, ByVal PI_Cd As String,
                                   ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        ' Reads one row into PO_Data: 0 found, 15 not found, -255 error. An empty PI_Cd drops the
        ' code filter, so ('1', '') returns the lowest code of category 1 because of the ORDER BY.
        Dim SqlStr As String
        Dim com01ret As Com01Def.Com01Err
        Dim DataSet As DataSet = Nothing

        'リターン値の初期化
        GetOneSirskBnr = -255

        Try
            PO_ErrMsg = ""
            ' Resetting before the query means a 15 or -255 result leaves PO_Data initialised
            ' rather than holding the caller's earlier contents.
            PO_Data.Initialize()

            'SQL文の作成
            SqlStr = ""
            SqlStr = FncMakeSqlRead(PI_Kbn, PI_Cd)

            'SQL文の実行
            DataSet = New DataSet
            com01ret = Database.ExecuteAdapter(SqlStr, DataSet, "")

            '読込に失敗した場合
            If com01ret < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの読み込みに失敗しました。"
                Exit Try

                '該当データがない場合
            ElseIf com01ret = Com01Def.Com01Err.Inv Then
                GetOneSirskBnr = 15

                DataSet.Dispose()
                DataSet = Nothing

                Exit Try

                'その他の場合は、正常
            Else
                ' Only the first row in ORDER BY order is mapped; any further matches are ignored.
                Call SetToStruct(DataSet.Tables(0).Rows(0), PO_Data)

                DataSet.Dispose()
                DataSet = Nothing

                GetOneSirskBnr = 0
            End If


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name


        Finally
            Try
                If Not DataSet Is Nothing Then
                    DataSet.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタにデータを新規追加する関数
    ' 
    ' 返り値    : -255：アクセスエラー
    '               0：正常終了
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Inserts one row with CNTER 0 and returns 0, -100 on a duplicate key, -115 on a lock
        ' conflict, or -255 for any other failure. With PI_CanCommit False nothing is begun,
        ' committed or rolled back here.
        Dim bolTran As Boolean = False          '更新に使用するトランザクション管理フラグ
        Dim strSqlStr As String
        Dim intRet As Integer
        Dim com01ret As Com01Def.Com01Err

        'リターン値の初期化
        FncInsert = -255

        Try
            PO_ErrMsg = ""

            '更新系トランザクション開始
            If PI_CanCommit = True Then

                ' bolTran becomes True only after BeginTrans succeeds, so a failed start never
                ' reaches RollBack in Finally.
                com01ret = Database.BeginTrans()

                If com01ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolTran = True
            End If

            '仕入先分類マスタに対してデータを追加
            strSqlStr = ""
            strSqlStr = "INSERT INTO M41_SIRSK_BNR ("
            strSqlStr += " KAISYA_CD, "
            strSqlStr += " SIRSK_BNR_KBN, "
            strSqlStr += " SIRSK_BNR_CD, "
            strSqlStr += " SIRSK_BNR_NM, "
            strSqlStr += " TRK_YMD, "
            strSqlStr += " MNT_YMD, "
            strSqlStr += " INPMAN, "
            strSqlStr += " CNTER "
            strSqlStr += ") VALUES ("
            ' KAISYA_CD comes from FK01.gstrKaiCd, never from the struct, so rows are written
            ' under the same company the reads filter on.
            strSqlStr += "'" & Replace(FK01.gstrKaiCd, "'", "''") & "', "                               '会社コード  : KAISYA_CD
            strSqlStr += "'" & Replace(PI_AddStruct.KBN, "'", "''") & "', "                             '区分        : SIRSK_BNR_KBN
            strSqlStr += "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "                              'コード      : SIRSK_BNR_CD
            ' The name goes through Com06.Com06_ForSql and is written as an N'' literal, which
            ' keeps it as a Unicode string in SQL Server.
            strSqlStr += "N'" & Com06.Com06_ForSql(PI_AddStruct.NM, False) & "', "                             '名称        : SIRSK_BNR_NM
            ' A non-empty date from the struct, such as the text SetToStruct produces, is written
            ' as is; an empty one falls back to the value from FK01.gcnnMain.GetSvrTime(False).
            ' MNT_YMD below follows the same rule.
            If PI_AddStruct.TRK_YMD <> "" Then                                      '登録年月日  : TRK_YMD
                strSqlStr += "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                strSqlStr += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then                                      '最終変更日  : MNT_YMD
                strSqlStr += "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSqlStr += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSqlStr += "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "                          '入力担当者  : INPMAN
            ' Every new row starts at counter 0; FncUpdate increments it and FncLockMyRec compares
            ' against it.
            strSqlStr += "0 "                                   ' 更新ｶｳﾝﾀｰ  : CNTER
            strSqlStr += ") "

            intRet = 0  '実行件数判断用クリア

            ' The affected-row count in intRet is not examined; only the returned code decides the
            ' outcome.
            com01ret = Database.RunSql(strSqlStr, intRet)
            '仕入先分類マスタに対する書込に失敗した場合
            If com01ret = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_AddStruct.KBN & "]、仕入先分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -100
                Exit Try

            ElseIf com01ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_AddStruct.KBN & "]、仕入先分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -115
                Exit Try

            ElseIf com01ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_AddStruct.KBN & "]、仕入先分類コード[" & PI_AddStruct.CD & "])"
                Exit Try

                '書込に成功した場合
            Else
                '更新系トランザクション終了
                If PI_CanCommit = True Then
                    ' Commit is reached only on Ok; clearing bolTran keeps Finally from rolling
                    ' back a committed transaction.
                    Call Database.Commit()
                    bolTran = False
                End If

                FncInsert = 0

                Exit Try
            End If

        Catch ex As Exception
            ' An exception leaves the return value unchanged from the last assignment, normally
            ' -255, which the Finally block takes as a reason to roll back.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name

        Finally
            'エラーの場合はロールバック
            If FncInsert <> 0 And PI_CanCommit = True And bolTran = True Then
                ' All three conditions must hold, so only a transaction this call opened and did
                ' not commit is rolled back.
                Call Database.RollBack()
                bolTran = False
            End If
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタのデータを更新する関数
    ' 
    ' 返り値    : -255：アクセスエラー
    '               0：正常終了
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Updates name, MNT_YMD and INPMAN of one row and increments CNTER; the struct's KBN and
        ' CD pick the row and its CNTER is the version the caller read. Key columns and TRK_YMD
        ' are never changed.
        Dim bolTran As Boolean = False          '更新に使用するトランザクション管理フラグ
        Dim strSqlStr As String
        Dim com01ret As Com01Def.Com01Err
        Dim vIntrn As Integer
        Dim vIntery As Integer

        'リターン値の初期化
        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            '更新系トランザクション開始
            If PI_CanCommit = True Then

                com01ret = Database.BeginTrans()

                If com01ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                bolTran = True
            End If

            '仕入先分類マスタに対してデータを更新
            vIntrn = FncLockMyRec(PI_UpdStruct.KBN, PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)

            ' Passing the caller's CNTER makes this an optimistic check: if the caller read 3 but
            ' another process already raised it to 4, FncLockMyRec returns -100 and nothing is
            ' written. Its -150 and -255 codes and its PO_ErrMsg are passed straight back.
            If vIntrn <> 0 Then
                FncUpdate = vIntrn
                Exit Try
            End If

            strSqlStr = ""
            strSqlStr = "UPDATE M41_SIRSK_BNR SET "
            strSqlStr += " SIRSK_BNR_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM, False) & "', "                             '名称        : SIRSK_BNR_NM
            If PI_UpdStruct.MNT_YMD <> "" Then                                      '最終変更日  : MNT_YMD
                strSqlStr += " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSqlStr += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSqlStr += " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "                          '入力担当者  : INPMAN
            ' Incrementing in SQL makes the stored counter one more than the locked value, e.g. 3
            ' becomes 4, so any other copy read at 3 now fails the check.
            strSqlStr += " CNTER = (CNTER + 1) "                    '更新カウンター:CNTER
            strSqlStr += "WHERE "
            strSqlStr += " SIRSK_BNR_KBN = '" & Replace(PI_UpdStruct.KBN, "'", "''") & "' AND "         '仕入先分類区分 : SIRSK_BNR_KBN
            strSqlStr += " SIRSK_BNR_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "           '仕入先分類コード: SIRSK_BNR_CD
            strSqlStr += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "                   '会社コード     : KAISYA_CD

            ' RunSql reports the affected-row count here; success needs exactly one changed row.
            vIntery = 0 'クリア

            com01ret = Database.RunSql(strSqlStr, vIntery)

            '仕入先分類マスタに対する更新に失敗した場合
            If com01ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_UpdStruct.KBN & "]、仕入先分類コード[" & PI_UpdStruct.CD & "])"
                FncUpdate = -115
                Exit Try
            ElseIf com01ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_UpdStruct.KBN & "]、仕入先分類コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf vIntery <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_UpdStruct.KBN & "]、仕入先分類コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            Else
                '更新系トランザクション終了
                If PI_CanCommit = True Then
                    Call Database.Commit()
                    bolTran = False
                End If

                FncUpdate = 0

                Exit Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name

        Finally
            'エラーの場合はロールバック
            If FncUpdate <> 0 And PI_CanCommit = True And bolTran = True Then
                ' As in FncInsert, only a transaction opened here and not committed is rolled
                ' back, including when FncLockMyRec returned -100 or -150.
                Call Database.RollBack()
                bolTran = False
            End If
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタのデータを削除する関数
    ' 
    ' 返り値    : -255：アクセスエラー
    '               0：正常終了
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FncDelete(ByVal PI_Kbn As String, ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Deletes one unused row: 0 on success, -105 when M42_SIRSK still refers to it, -115 on a
        ' lock conflict during DELETE, FncLockMyRec's codes passed through, and -255 otherwise.
        Dim bolTran As Boolean = False          '更新に使用するトランザクション管理フラグ
        Dim strSqlStr As String
        Dim com01ret As Com01Def.Com01Err
        Dim intRtn As Integer

        'リターン値の初期化
        FncDelete = -255

        Try
            PO_ErrMsg = ""

            '使用されていないかチェック
            intRtn = FncDeleteCheck(PI_Kbn, PI_Cd, PO_ErrMsg)

            ' FncDeleteCheck reports a record still in use as 15 with PO_ErrMsg already filled
            ' in, so that case leaves here with -105 and the usage message; only 0 lets the delete
            ' go on.
            If intRtn < 0 Then
                Exit Try
            ElseIf intRtn = 15 Then
                FncDelete = -105
                Exit Try
            End If

            '更新系トランザクション開始
            If PI_CanCommit = True Then

                ' The usage check has already run before this, so a rejected delete never opens a
                ' transaction.
                com01ret = Database.BeginTrans()

                If com01ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If

                bolTran = True
            End If

            '仕入先分類マスタに対してデータを削除
            intRtn = FncLockMyRec(PI_Kbn, PI_Cd, PO_ErrMsg)

            ' No counter is passed, so PI_OldCnter defaults to -1 and FncLockMyRec only locks the
            ' row and confirms it still exists, returning -150 if it was deleted elsewhere.
            If intRtn <> 0 Then
                FncDelete = intRtn
                Exit Try
            End If

            strSqlStr = ""
            strSqlStr = "DELETE FROM M41_SIRSK_BNR "
            strSqlStr += "WHERE "
            strSqlStr += " SIRSK_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "         '仕入先分類区分 : SIRSK_BNR_KBN
            strSqlStr += " SIRSK_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "           '仕入先分類コード: SIRSK_BNR_CD
            strSqlStr += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "         '会社コード     : KAISYA_CD

            ' The literal 0 means the affected-row count is not examined; the row's existence was
            ' established by the lock above.
            com01ret = Database.RunSql(strSqlStr, 0)

            '仕入先分類マスタに対する更新に失敗した場合
            If com01ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_Kbn & "]、仕入先分類コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try
            ElseIf com01ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "仕入先分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_Kbn & "]、仕入先分類コード[" & PI_Cd & "])"
                Exit Try
            Else
                '更新系トランザクション終了
                If PI_CanCommit = True Then
                    Call Database.Commit()
                    bolTran = False
                End If

                FncDelete = 0

                Exit Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name

        Finally
            '関数が正常終了以外でトランザクション中の場合はロールバック
            If FncDelete <> 0 And PI_CanCommit = True And bolTran = True Then
                Call Database.RollBack()
                bolTran = False
            End If
        End Try
    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : データをロックする関数
    ' 
    ' 返り値    : -255：エラー
    '              0：正常
    '             -100：楽観エラー
    '             -150：他の端末により削除されている
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FncLockMyRec(ByVal PI_Kbn As String, ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Takes an update lock on one row with SELECT … WITH (UPDLOCK) and optionally checks its
        ' counter. SQL Server holds that lock until the surrounding transaction ends, which is why
        ' FncUpdate and FncDelete call this after beginning one when PI_CanCommit is True.
        Dim SqlStr As String
        Dim com01ret As Com01Def.Com01Err
        Dim DataSet As DataSet = Nothing

        'リターン値の初期化
        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""

            'SQL文の作成
            SqlStr = ""
            SqlStr = "SELECT CNTER FROM M41_SIRSK_BNR WITH (UPDLOCK) "
            SqlStr += "WHERE "
            SqlStr += " SIRSK_BNR_KBN = '" & Replace(PI_Kbn, "'", "''") & "' AND "    'キー項目
            SqlStr += " SIRSK_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "    'キー項目
            SqlStr += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "       'キー項目

            'SQL文の実行
            DataSet = New DataSet
            com01ret = Database.ExecuteAdapter(SqlStr, DataSet, "")

            'ロック失敗
            If com01ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_Kbn & "]、仕入先分類コード[" & PI_Cd & "])"
                Exit Try

                '他で削除されている場合
            ElseIf com01ret = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_Kbn & "]、仕入先分類コード[" & PI_Cd & "])"
                FncLockMyRec = -150
                Exit Try

                'その他の場合は、正常
            ElseIf com01ret = Com01Def.Com01Err.Ok Then

                '更新前のデータかチェック
                If PI_OldCnter <> -1 Then
                    '更新が行われていたらエラー
                    If CType(DataSet.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類コード[" & PI_Cd & "])"
                        FncLockMyRec = -100
                        Exit Try
                    End If
                End If
            Else
                '上記以外のエラーはロック失敗
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(仕入先分類マスタ　仕入先分類区分[" & PI_Kbn & "]、仕入先分類コード[" & PI_Cd & "])"
                Exit Try
            End If

            'データセットを閉じる
            DataSet.Dispose()
            DataSet = Nothing

            ' 0 is set only after every check passes, so each early Exit Try leaves -255, -150 or
            ' -100.
            FncLockMyRec = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                               sf.GetMethod.ReflectedType.ToString & vbCrLf &
                               sf.GetMethod.Name


        Finally
            Try
                If Not DataSet Is Nothing Then
                    DataSet.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------------
    ' 機能      : 仕入先分類マスタのデータを削除できるか？チェックする関数
    ' 
    ' 返り値    : -255：エラー
    '              15：使われています
    '               0：使われていません
    ' 
    ' 作成      : 2021/07/27
    '-----------------------------------------------------------------------------------------------------------------
    Public Function FncDeleteCheck(ByVal PI_DelKbn As String, ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Looks for the code in the M42_SIRSK column matching the category, '1' to '5' mapping to
        ' SIRSK_BNR_CD1 to SIRSK_BNR_CD5. Returns 15 with a message when any row of the company
        ' uses it, 0 when none does, and -255 on error.
        Dim vDSet As DataSet = Nothing      '作成するデータセット
        Dim SqlStr As String                 '作成するSQL文
        Dim Rtn As Com01Def.Com01Err
        Dim TableName As String
        Dim ColumnName As String
        Dim ErrTblNm As String

        FncDeleteCheck = -255

        Try
            PO_ErrMsg = ""

            TableName = ""
            ErrTblNm = ""
            ColumnName = "SIRSK_BNR_CD"

            '区分毎に同種のテーブルに存在していないかSELECT
            Select Case PI_DelKbn
                Case "1" '分類①で使われている
                    TableName = "M42_SIRSK"
                    ColumnName = "SIRSK_BNR_CD1"
                    ErrTblNm = "仕入先マスタ"
                Case "2" '分類②で使われている
                    TableName = "M42_SIRSK"
                    ColumnName = "SIRSK_BNR_CD2"
                    ErrTblNm = "仕入先マスタ"
                Case "3" '分類③で使われている
                    TableName = "M42_SIRSK"
                    ColumnName = "SIRSK_BNR_CD3"
                    ErrTblNm = "仕入先マスタ"
                Case "4" '分類④で使われている
                    TableName = "M42_SIRSK"
                    ColumnName = "SIRSK_BNR_CD4"
                    ErrTblNm = "仕入先マスタ"
                Case "5" '分類⑤で使われている
                    TableName = "M42_SIRSK"
                    ColumnName = "SIRSK_BNR_CD5"
                    ErrTblNm = "仕入先マスタ"
                Case Else
            End Select

            'SQL文の作成
            SqlStr = ""
            ' Example: category '3' and code A01 give SELECT SIRSK_BNR_CD3 FROM M42_SIRSK WHERE
            ' SIRSK_BNR_CD3 = 'A01' AND KAISYA_CD = '…'.
            SqlStr = "SELECT " & ColumnName & " FROM " & TableName & " WHERE " & ColumnName & " = '" & Replace(PI_DelCd, "'", "''") & "' "
            SqlStr += " AND KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'SQL文の実行
            vDSet = New DataSet
            Rtn = Database.ExecuteAdapter(SqlStr, vDSet, "")

            '使われている場合
            If Rtn = Com01Def.Com01Err.Ok Then
                ' Ok means at least one referencing row exists; FncDelete turns this 15 into -105
                ' and keeps this message.
                PO_ErrMsg = "この仕入先分類は" & ErrTblNm & "で使用されているため削除できません(仕入先分類区分[" & PI_DelKbn & "]、仕入先分類コード[" & PI_DelCd & "])"
                FncDeleteCheck = 15
                '使われていない場合
            ElseIf Rtn = Com01Def.Com01Err.Inv Then
                ' Inv, meaning no referencing row, is the only result that lets FncDelete go on to
                ' delete.
                vDSet.Dispose()

                FncDeleteCheck = 0
                Exit Try
            Else
                '上記以外はエラー
                PO_ErrMsg = ErrTblNm & "での使用チェックに失敗しました(仕入先分類区分[" & PI_DelKbn & "]、仕入先分類コード[" & PI_DelCd & "])"
                ' Any result other than Ok or Inv keeps -255 with a message that the usage check
                ' itself failed.
                Exit Try
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                              sf.GetMethod.ReflectedType.ToString & vbCrLf &
                              sf.GetMethod.Name

        End Try

    End Function
End Class
