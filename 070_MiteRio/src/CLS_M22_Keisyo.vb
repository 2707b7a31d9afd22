''' <summary>
''' Reads and maintains the honorific master table M22_KEISYO for the company code held in
''' FK01.gstrKaiCd, sending every query, statement and transaction call through the Com01 object
''' given to the constructor. The two GetKeisyo overloads and GetOneKeisyo build their SELECT with
''' FncMakeSqlRead, and the list and single-row reads map each DataRow into an MstDef.gtypBnr
''' through SetToStruct. FncInsert, FncUpdate and FncDelete can own a transaction: when PI_CanCommit
''' is True they begin it, commit on success and roll back in Finally on any nonzero result.
''' FncUpdate and FncDelete first call FncLockMyRec, which takes an update lock on the row and, for
''' updates, compares the CNTER counter to detect concurrent edits. Each public Function returns an
''' Integer code (0 success, -255 default failure, 15 not found, -100 conflict, -115 locked, -150
''' deleted) and a message in PO_ErrMsg, catching exceptions from its body and turning them into
''' that message.
''' </summary>
Public Class CLS_M22_Keisyo

    Private Const C_CLASS_NAME As String = "CLS_M22_Keisyo"    'クラス名（エラーログに使用）
    ''' <summary>
    ''' Every read, statement and transaction call in this class goes through this helper, so it
    ''' must be set before any method runs, which the constructor enforces.
    ''' </summary>
    Public m_Com01 As Com01                                 'Com01へのポインタ


    Public Sub New(ByRef PI_Com01 As Com01)
        'Com01のポインタを設定
        If PI_Com01 Is Nothing Then
            ' Fails at construction on a missing Com01, because every later method dereferences
            ' m_Com01 without checking it.
            Throw New Exception("CLS_M22_Keisyo初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub


    ''' <summary>敬称データ取得(List用)</summary>
    ''' <param name="PO_DataList">(OUT) 敬称Listデータ</param>
    ''' <param name="PO_ErrMsg">エラーの場合     　：エラーメッセージ</param>
    '''<returns>0:正常終了、0以外:異常終了</returns>
    Public Function GetKeisyo(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                              ByRef PO_ErrMsg As String) As Integer

        ' -255 is the default failure code: any path that leaves the Try early without setting
        ' another value (a Nothing list, a read error, an exception) returns it.
        GetKeisyo = -255

        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err
        Dim SqlDs As DataSet = Nothing
        ' One buffer is reused for every row; SetToStruct reinitialises it before filling each
        ' one.
        Dim OneData As New MstDef.gtypBnr       '１レコード分の領域

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            ' A Nothing list is reported as an error and returns -255 rather than being allocated
            ' here.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "敬称データを設定するリストがNothingです"
                Exit Try
            End If
            '====================================
            '結果格納Listクリア
            '====================================
            PO_DataList.Clear()


            '====================================
            'SELECT文作成
            '====================================
            SqlStr = ""
            ' An empty code asks FncMakeSqlRead for every row of the current company, ordered by
            ' KEISYO_CD.
            SqlStr = FncMakeSqlRead("")

            '====================================
            ' 敬称マスタ取得
            '====================================
            SqlDs = New DataSet

            RetCode = m_Com01.ExecuteAdapter(SqlStr, SqlDs, "")

            ' Cases are tested in order: any code below Ok is a read failure returning -255, Inv
            ' (not found) returns 15 with the list left empty, and anything else falls through to
            ' copying rows.
            Select Case RetCode
                Case Is < Com01Def.Com01Err.Ok      'エラー
                    PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                    Exit Try

                Case Com01Def.Com01Err.Inv           '見つからない
                    GetKeisyo = 15
                    ' Disposing and clearing SqlDs here keeps the Finally block from disposing it
                    ' a second time.
                    Call SqlDs.Dispose()
                    SqlDs = Nothing
                    Exit Try

                Case Else

            End Select

            '====================================
            ' データ取得
            '====================================
            'Structureに設定
            For i As Integer = 0 To SqlDs.Tables(0).Rows.Count - 1
                ' Each row is mapped into the buffer and then added, so the list ends up in
                ' KEISYO_CD order because the SELECT sorts by it.
                Call SetToStruct(SqlDs.Tables(0).Rows(i), OneData)
                PO_DataList.Add(OneData)
            Next

            '====================================
            'データセットの破棄
            '====================================
            Call SqlDs.Dispose()
            SqlDs = Nothing

            '====================================
            'リターンコードに正常を設定
            '====================================
            GetKeisyo = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            ' Frame 0 of a trace created here is the current method, so the message becomes the
            ' exception text, a blank line, this class's type name, and the method name GetKeisyo;
            ' the return value stays -255.
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        Finally
            '====================================
            '破棄
            '====================================
            Try
                ' Covers exits through Exit Try or an exception before the explicit Dispose;
                ' errors while disposing are swallowed so they cannot replace the result or the
                ' message.
                If SqlDs IsNot Nothing Then     'データセットがNOTHINGでない場合
                    Call SqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function


    ''------------------------------------------------------------------------------------------------------------------------
    '' ''' <summary>１レコード構造体へ設定する(List用)</summary>
    '''' <param name="PI_DataRow">(IN)  設定元のレコード</param>
    '''' <param name="PO_Struct">（OUT）設定先のレコード（構造体）</param>
    ''------------------------------------------------------------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow,
                            ByRef PO_Struct As MstDef.gtypBnr)

        '初期化
        PO_Struct.Initialize()

        ' Column names must match the SELECT list and the INPMAN_RM alias built by FncMakeSqlRead;
        ' a missing column, or DBNull reaching CStr, CDate or CInt, throws, and the calling
        ' method's Catch turns that into -255 with the exception text.
        With PI_DataRow

            PO_Struct.CD = CStr(.Item("KEISYO_CD"))
            PO_Struct.NM = CStr(.Item("KEISYO_NM"))
            ' Formatting with the invariant culture keeps the separators "/" and ":" whatever the
            ' machine's regional settings, producing the yyyy/MM/dd HH:mm:ss text that FncInsert
            ' and FncUpdate can write back.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            ' INPMAN_RM never arrives as DBNull, because the SQL turns a missing M29_TANTO match
            ' into an empty string.
            PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM"))
            ' CNTER is the row's version counter that FncUpdate later hands to FncLockMyRec for
            ' comparison.
            PO_Struct.CNTER = CInt(.Item("CNTER"))

        End With

    End Sub


    ''' <summary>敬称データ取得(Dataset用)</summary>
    ''' <param name="PO_Ds">(OUT) 敬称データセット</param>
    ''' <param name="PI_TableNm">(IN)  セットするテーブル名</param>
    ''' <param name="PO_ErrMsg">エラーの場合    　: エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function GetKeisyo(ByRef PO_Ds As DataSet,
                              ByRef PI_TableNm As String,
                              ByRef PO_ErrMsg As String) As Integer

        ' Same default as the list overload: early exits and exceptions return -255.
        GetKeisyo = -255

        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            ' The DataSet is supplied and owned by the caller, so unlike the list overload nothing
            ' is disposed here.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "敬称データを設定するDataSetがNothingです"
                Exit Try
            End If


            '====================================
            'SELECT文作成
            '====================================
            SqlStr = ""
            SqlStr = FncMakeSqlRead("")

            '====================================
            ' 敬称マスタ取得
            '====================================
            RetCode = m_Com01.ExecuteAdapter(SqlStr, PO_Ds, PI_TableNm)

            Select Case RetCode
                Case Is < Com01Def.Com01Err.Ok  'エラー
                    PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                    Exit Try

                ' Not found returns 15; nothing already in PO_Ds is removed by this method.
                Case Com01Def.Com01Err.Inv       '見つからない
                    GetKeisyo = 15
                    Exit Try

                Case Else

            End Select

            '====================================
            'リターンコードに正常を設定
            '====================================
            GetKeisyo = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        End Try
    End Function


    ''' <summary>敬称マスタ読込み用SQL文字列作成</summary>
    ''' <param name="PI_Cd">(IN)   敬称コード（フェッチ用空文字の場合全件対象）</param>
    ''' <returns>SQL文字列</returns>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        Dim SqlStr As String = ""

        FncMakeSqlRead = ""


        '*************************************************************
        'SELECT
        '************************************************************
        SqlStr = ""

        ' IsNull is SQL Server's null-replacement function; every column is qualified by the KEI
        ' or TNT alias because both tables are joined.
        SqlStr = "SELECT "
        SqlStr += " KEI.KEISYO_CD, "
        SqlStr += " KEI.KEISYO_NM, "
        SqlStr += " KEI.TRK_YMD, "
        SqlStr += " KEI.MNT_YMD, "
        SqlStr += " KEI.INPMAN, "
        SqlStr += " KEI.CNTER, "
        SqlStr += " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        SqlStr += "FROM "
        SqlStr += " M22_KEISYO AS KEI "

        ' The LEFT JOIN keeps honorific rows whose INPMAN has no staff record in M29_TANTO for the
        ' same company; those rows get an empty INPMAN_RM.
        SqlStr += "LEFT JOIN M29_TANTO AS TNT ON "
        SqlStr += " TNT.TAN_CD = KEI.INPMAN AND "
        SqlStr += " TNT.KAISYA_CD = KEI.KAISYA_CD "
        SqlStr += "WHERE "

        ' Example: PI_Cd "A1" with company "001" gives WHERE KEI.KEISYO_CD = 'A1' AND
        ' KEI.KAISYA_CD = '001'; with an empty PI_Cd only the company condition remains, so WHERE
        ' and the trailing AND are always followed by a condition.
        If PI_Cd <> "" Then
            SqlStr += " KEI.KEISYO_CD = '" & FncEscSql(PI_Cd) & "' AND "
        End If
        ' The company filter is always present, so no read returns another company's rows.
        SqlStr += " KEI.KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

        SqlStr += "ORDER BY KEI.KEISYO_CD ASC "

        FncMakeSqlRead = SqlStr

    End Function


    ''' <summary>SQL文字列リテラル用に単一引用符をエスケープ</summary>
    ''' <param name="PI_Str">(IN)  対象文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function FncEscSql(ByVal PI_Str As String) As String

        ' Doubling each single quote keeps a quote inside the value from ending the SQL string
        ' literal, e.g. O'Neil becomes O''Neil; in this class it is applied to every quoted value
        ' except those produced by Com06_ForSql and GetSvrTime.
        FncEscSql = Replace(PI_Str, "'", "''")

    End Function


    ''' <summary>敬称マスタ（１件取得）</summary>
    ''' <param name="PI_Cd">(IN)  敬称コード</param>
    ''' <param name="PO_Data">(OUT) 敬称データ</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーの場合エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function GetOneKeisyo(ByVal PI_Cd As String,
                                 ByRef PO_Data As MstDef.gtypBnr,
                                 ByRef PO_ErrMsg As String) As Integer

        ' Default -255 for early exits and exceptions, as in the other reads.
        GetOneKeisyo = -255

        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err
        Dim SqlDs As DataSet = Nothing

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            '====================================
            ' 構造体クリア
            '====================================
            PO_Data.Initialize()

            '====================================
            'SELECT文作成
            '====================================
            SqlStr = ""
            ' A nonempty code narrows the SELECT to that code within the current company.
            SqlStr = FncMakeSqlRead(PI_Cd)

            '====================================
            ' 敬称マスタ取得
            '====================================
            SqlDs = New DataSet

            RetCode = m_Com01.ExecuteAdapter(SqlStr, SqlDs, "")

            ' Same mapping as the list read: below Ok returns -255, and Inv returns 15 with
            ' PO_Data left initialised.
            Select Case RetCode
                Case Is < Com01Def.Com01Err.Ok  'エラー
                    PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                    Exit Try

                Case Com01Def.Com01Err.Inv       '見つからない
                    GetOneKeisyo = 15

                    Call SqlDs.Dispose()
                    SqlDs = Nothing

                    Exit Try

                Case Else

            End Select

            '====================================
            ' データ取得
            '====================================
            'Structureに設定
            Call SetToStruct(SqlDs.Tables(0).Rows(0), PO_Data)

            '====================================
            'データセットの破棄
            '====================================
            Call SqlDs.Dispose()
            SqlDs = Nothing

            '====================================
            'リターンコードに正常を設定
            '====================================
            GetOneKeisyo = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        Finally
            '====================================
            '破棄
            '====================================
            Try
                If SqlDs IsNot Nothing Then     'データセットがNOTHINGでない場合
                    Call SqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function


    ''' <summary>敬称マスタ登録処理</summary>
    ''' <param name="PI_AddStruct">(IN)  登録データ</param>
    ''' <param name="PI_CanCommit">(IN)  FALSE時トランザクション制御しない</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーの場合 エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for early exits, unmapped SQL failures and exceptions, and any
        ' nonzero result triggers the rollback in Finally.
        FncInsert = -255

        Dim TranStart As Boolean = False
        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            ' With PI_CanCommit False the caller owns the transaction, and this method neither
            ' begins, commits nor rolls back.
            If PI_CanCommit = True Then

                '====================================
                'トランザクション開始
                '====================================
                RetCode = m_Com01.BeginTrans()
                If RetCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' TranStart records that this call opened the transaction; the Finally block
                ' checks it before rolling back.
                TranStart = True
            End If


            '====================================
            'SQL文の先頭を設定
            '====================================
            SqlStr = ""
            ' The statement is built as literal text; the company code comes from FK01.gstrKaiCd,
            ' not from the struct.
            SqlStr = "INSERT INTO M22_KEISYO ("
            SqlStr += " KAISYA_CD, "
            SqlStr += " KEISYO_CD, "
            SqlStr += " KEISYO_NM, "
            SqlStr += " TRK_YMD, "
            SqlStr += " MNT_YMD, "
            SqlStr += " INPMAN, "
            SqlStr += " CNTER "
            SqlStr += ") VALUES ("
            SqlStr += "'" & FncEscSql(FK01.gstrKaiCd) & "', "
            SqlStr += "'" & FncEscSql(PI_AddStruct.CD) & "', "
            ' The N prefix makes KEISYO_NM a Unicode literal in SQL Server; this value is prepared
            ' by Com06_ForSql rather than FncEscSql.
            SqlStr += "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "

            ' An empty TRK_YMD or MNT_YMD is replaced by GetSvrTime(False); a supplied value is
            ' inserted as text, such as the yyyy/MM/dd HH:mm:ss form SetToStruct produces.
            If PI_AddStruct.TRK_YMD <> "" Then
                SqlStr += "'" & FncEscSql(PI_AddStruct.TRK_YMD) & "', "
            Else
                SqlStr += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                SqlStr += "'" & FncEscSql(PI_AddStruct.MNT_YMD) & "', "
            Else
                SqlStr += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            SqlStr += "'" & FncEscSql(PI_AddStruct.INPMAN) & "', "
            ' A new row starts with CNTER 0; FncUpdate raises it by one each time, and
            ' FncLockMyRec compares it to detect concurrent edits.
            SqlStr += "0 "
            SqlStr += ") "

            '====================================
            'SQL実行
            '====================================
            RetCode = m_Com01.RunSql(SqlStr, 0)

            ' Case order matters because Select Case takes the first match: PrKeyErr maps to -100
            ' and LockErr to -115 before the catch-all Is <> Ok leaves -255.
            Select Case RetCode

                Case Com01Def.Com01Err.PrKeyErr      '主キーエラー（他の端末で登録された）
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_AddStruct.CD & "])"
                    FncInsert = -100
                    Exit Try

                Case Com01Def.Com01Err.LockErr      '他の端末がロック中
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_AddStruct.CD & "])"
                    FncInsert = -115
                    Exit Try

                Case Is <> Com01Def.Com01Err.Ok      'エラー（上記以外）
                    PO_ErrMsg = "敬称マスタの追加に失敗しました。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_AddStruct.CD & "])"
                    Exit Try

                Case Else

            End Select

            ' Commit happens only when this call began the transaction; clearing TranStart keeps
            ' the Finally block from rolling back what was committed.
            If PI_CanCommit = True Then
                'コミットする
                Call m_Com01.Commit()
                TranStart = False
            End If

            FncInsert = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        Finally
            'エラーかつトランザクション中の場合ロールバック
            If FncInsert <> 0 And PI_CanCommit = True And TranStart = True Then
                Call m_Com01.RollBack()         'ロールバック
                TranStart = False
            End If

        End Try

    End Function


    ''' <summary>敬称マスタ・更新処理</summary>
    ''' <param name="PI_UpdStruct">(IN)   敬称マスタパラメタ</param>
    ''' <param name="PI_CanCommit">(IN)   FALSE時トランザクション制御しない</param>
    ''' <param name="PO_ErrMsg">(OUT)  エラーの場合　　　　　: エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for early exits, an affected row count other than one, unmapped
        ' SQL failures and exceptions.
        FncUpdate = -255

        Dim TranStart As Boolean = False
        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err
        Dim Ret As Integer
        Dim RecNum As Integer

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            ' Same transaction ownership rule as FncInsert: only a True PI_CanCommit makes this
            ' method begin, commit and roll back.
            If PI_CanCommit = True Then

                '====================================
                'トランザクション開始
                '====================================
                RetCode = m_Com01.BeginTrans()
                If RetCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TranStart = True
            End If

            '====================================
            'レコードのロック
            '====================================
            Ret = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If Ret <> 0 Then
                FncUpdate = Ret
                Exit Try
            End If


            '****************************************************
            'SQL文作成
            '****************************************************
            SqlStr = ""
            ' Only KEISYO_NM, MNT_YMD, INPMAN and CNTER change; TRK_YMD and the key columns keep
            ' their inserted values.
            SqlStr = "UPDATE M22_KEISYO SET "
            SqlStr += " KEISYO_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "

            ' An empty MNT_YMD is replaced with GetSvrTime(False), as in FncInsert.
            If PI_UpdStruct.MNT_YMD <> "" Then
                SqlStr += " MNT_YMD = '" & FncEscSql(PI_UpdStruct.MNT_YMD) & "', "
            Else
                SqlStr += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            SqlStr += " INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', "
            ' Raising CNTER in SQL makes any other terminal still holding the old value fail
            ' FncLockMyRec's comparison on its next update.
            SqlStr += " CNTER = (CNTER + 1) "
            SqlStr += "WHERE "
            SqlStr += " KEISYO_CD = '" & FncEscSql(PI_UpdStruct.CD) & "' AND "
            SqlStr += " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            '更新実行 
            RetCode = m_Com01.RunSql(SqlStr, RecNum)

            ' LockErr maps to -115 and any other failure to -255; success additionally requires
            ' exactly one affected row.
            Select Case RetCode

                Case Com01Def.Com01Err.LockErr       '他の端末がロック中
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_UpdStruct.CD & "])"
                    FncUpdate = -115
                    Exit Try

                Case Is <> Com01Def.Com01Err.Ok      'エラー
                    PO_ErrMsg = "敬称マスタの更新に失敗しました。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_UpdStruct.CD & "])"
                    Exit Try


                Case Else
                    ' Zero or several affected rows are treated as failure with the default -255,
                    ' so a transaction this call began is rolled back.
                    If RecNum <> 1 Then      '1件でない。
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_UpdStruct.CD & "])"
                        Exit Try
                    End If
            End Select

            ' Commit only when this call began the transaction; clearing TranStart stops the
            ' Finally rollback.
            If PI_CanCommit = True Then
                'コミットする
                Call m_Com01.Commit()
                TranStart = False
            End If
            FncUpdate = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name


        Finally
            'エラーかつトランザクション中の場合ロールバック
            If FncUpdate <> 0 And PI_CanCommit = True And TranStart = True Then
                Call m_Com01.RollBack()       'ロールバック
                TranStart = False
            End If

        End Try

    End Function

    ''' <summary>敬称マスタ・削除処理</summary>
    ''' <param name="PI_Cd">(IN)  敬称コード</param>
    ''' <param name="PI_CanCommit">(IN)  FALSE時トランザクション制御しない</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーの場合 エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function FncDelete(ByVal PI_Cd As String,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for early exits, unmapped SQL failures and exceptions.
        FncDelete = -255

        Dim TranStart As Boolean = False
        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err
        Dim Ret As Integer
        Dim RecNum As Integer

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""


            If PI_CanCommit = True Then

                '====================================
                'トランザクション開始
                '====================================
                RetCode = m_Com01.BeginTrans()
                If RetCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TranStart = True
            End If

            '====================================
            'レコードのロック
            '====================================
            Ret = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If Ret <> 0 Then
                FncDelete = Ret
                Exit Try
            End If


            '*********************************************
            'SQL領域 　20120814
            '*********************************************
            SqlStr = ""
            SqlStr = "DELETE FROM M22_KEISYO "
            SqlStr += "WHERE "
            SqlStr += " KEISYO_CD = '" & FncEscSql(PI_Cd) & "' AND "
            SqlStr += " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            ' RecNum is not checked here; a zero return from FncLockMyRec has already confirmed
            ' that the row existed.
            RetCode = m_Com01.RunSql(SqlStr, RecNum)

            ' LockErr maps to -115 before the catch-all Is <> Ok, which leaves the default -255.
            Select Case RetCode

                Case Com01Def.Com01Err.LockErr       '他の端末がロック中
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Try

                Case Is <> Com01Def.Com01Err.Ok      'エラー
                    PO_ErrMsg = "敬称マスタの更新に失敗しました。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_Cd & "])"
                    Exit Try


                Case Else

            End Select

            ' Commit only when this call began the transaction; clearing TranStart stops the
            ' Finally rollback.
            If PI_CanCommit = True Then
                'コミットする
                Call m_Com01.Commit()
                TranStart = False
            End If
            FncDelete = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        Finally
            'エラーかつトランザクション中の場合ロールバック
            If FncDelete <> 0 And PI_CanCommit = True And TranStart = True Then
                Call m_Com01.RollBack()       'ロールバック
                TranStart = False
            End If

        End Try

    End Function


    ''' <summary>敬称マスタテーブルをロック(自分のレコードのみ)</summary>
    ''' <param name="PI_Cd">(IN)  敬称コード</param>
    ''' <param name="PO_ErrMsg">(OUT) エラーの場合 エラーメッセージ</param>
    ''' <param name="PI_OldCnter">(IN)  敬称コードのカウンタ値（削除時は省略可）</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' -255 stays the result for exceptions and for any ExecuteAdapter code other than Ok, Inv
        ' and LockErr.
        FncLockMyRec = -255

        Dim SqlStr As String = ""
        Dim RetCode As Com01Def.Com01Err
        Dim SqlDs As DataSet = Nothing

        Try

            '====================================
            'エラーメッセージクリア
            '====================================
            PO_ErrMsg = ""

            '====================================
            'SQL文作成
            '====================================
            SqlStr = ""
            ' WITH (UPDLOCK) is a SQL Server table hint that takes an update lock on the selected
            ' row and holds it until the enclosing transaction ends, so it conflicts with another
            ' terminal's update lock on the same row; FncUpdate and FncDelete therefore call this
            ' after BeginTrans.
            SqlStr = "SELECT CNTER FROM M22_KEISYO WITH (UPDLOCK) "
            SqlStr += "WHERE "
            SqlStr += " KEISYO_CD = '" & FncEscSql(PI_Cd) & "' AND "
            SqlStr += " KAISYA_CD = '" & FncEscSql(FK01.gstrKaiCd) & "' "

            '====================================
            ' 敬称マスタ取得
            '====================================
            SqlDs = New DataSet

            RetCode = m_Com01.ExecuteAdapter(SqlStr, SqlDs, "")

            Select Case RetCode

                ' Another terminal holding the row returns -115 with this message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_Cd & "])"
                    FncLockMyRec = -115
                    Exit Try

                ' Ok means the row exists; with a caller-supplied counter it is compared to the
                ' stored CNTER, e.g. PI_OldCnter 3 against a stored 4 returns -100, while -1 skips
                ' the comparison.
                Case Com01Def.Com01Err.Ok       '見つかった 

                    If PI_OldCnter <> -1 Then   'カウンタ値チェック対象である

                        ' Rows(0) is read because the code and company conditions select the
                        ' single row being locked.
                        If CType(SqlDs.Tables(0).Rows(0).Item("CNTER"), Integer) <> PI_OldCnter Then

                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_Cd & "])"
                            FncLockMyRec = -100     'キー重複エラー
                            Exit Try

                        End If
                    End If

                ' Not found means the row was removed after the caller read it, reported as -150.
                Case Com01Def.Com01Err.Inv      '見つからない

                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg += "(敬称マスタ　敬称コード[" & PI_Cd & "])"
                    FncLockMyRec = -150         '他の端末で削除された
                    Exit Try

                ' Any other code, negative or not, keeps the default -255 with a lock failure
                ' message.
                Case Else

                    PO_ErrMsg = "敬称マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(敬称マスタ　敬称コード=" & PI_Cd & ")"
                    Exit Try

            End Select

            '====================================
            'データセットの破棄
            '====================================
            Call SqlDs.Dispose()
            ' Clearing SqlDs after disposing keeps the Finally block from disposing it again.
            SqlDs = Nothing

            '====================================
            '正常終了
            '====================================
            FncLockMyRec = 0

        Catch ex As Exception
            Dim errMessage As String = ex.Message
            Dim stFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = errMessage + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod().Name

        Finally
            '====================================
            '破棄
            '====================================
            Try
                ' Handles exits before the explicit Dispose; errors while disposing are swallowed
                ' so the result code and message stay as set.
                If SqlDs IsNot Nothing Then     'データセットがNOTHINGでない場合
                    Call SqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

End Class
