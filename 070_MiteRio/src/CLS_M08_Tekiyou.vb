''' <summary>
''' Reads and maintains the M08_TEKIYOU rows of the current company (FK01.gstrKaiCd) through the
''' Com01 object given to the constructor, which runs every query and holds any transaction. Reads
''' are built by FncMakeSqlRead, then either land in a caller's DataSet or are mapped row by row by
''' SetToStruct into gtypTekiyou values. FncInsert, FncUpdate and FncDelete build literal SQL and,
''' when PI_CanCommit is True, open their own transaction, commit on success and roll back in
''' Finally on any non-zero result. FncUpdate first calls FncLockMyRec, which locks the row with
''' UPDLOCK and compares CNTER with the value the caller read, so a row changed by another terminal
''' since it was read is rejected with -100; each successful update then adds one to CNTER. Public
''' methods other than the constructor report through an Integer code plus PO_ErrMsg, and exceptions
''' inside their Try blocks become message text.
''' </summary>
Public Class CLS_M08_Tekiyou
    Private Const C_CLASS_NAME As String = "CLS_M08_001"

    ''' <summary>
    ''' Database object shared with the caller; every SELECT, INSERT, UPDATE, DELETE and transaction
    ''' call in this class goes through it, so a transaction the caller opened on it covers this
    ''' class's statements when PI_CanCommit is False.
    ''' </summary>
    Public m_Com01 As Com01
#Region "イニシャライズ"
    '''=========================================================================
    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="PI_Com01"></param>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails at construction rather than later, because every data method dereferences m_Com01
        ' without its own Nothing check.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M08_001初期化エラー  PI_Com01がNothingです")
        End If

        ' データベース操作クラスのインスタンスはここで作成
        m_Com01 = PI_Com01

    End Sub
#End Region

    '-----------------------------------------------------------------------------
    ' 共通定数宣言
    '-----------------------------------------------------------------------------
#Region "共通定数宣言"
    '''=========================================================================
    ''' <summary>摘要データを格納する型構造体</summary>
    '''=========================================================================
    Public Structure gtypTekiyou
        Dim CD As String                        '摘要コード
        Dim NM1 As String                       '摘要名称1
        Dim NM2 As String                       '摘要名称2
        ''' <summary>
        ''' TRK_YMD and MNT_YMD hold text; SetToStruct fills them in the "yyyy/MM/dd HH:mm:ss"
        ''' layout, and the write methods put them into the SQL as string literals, or use the
        ''' server time when they are empty.
        ''' </summary>
        Dim TRK_YMD As String                   '登録年月日
        Dim MNT_YMD As String                   '修正年月日
        Dim INPMAN As String                    '登録者コード
        Dim INPMAN_RM As String                 '登録者名
        ''' <summary>
        ''' Concurrency counter: 0 on insert, plus one on each update; FncUpdate sends it to
        ''' FncLockMyRec as the value the caller last read.
        ''' </summary>
        Dim CNTER As Integer                    'カウンタ

        ''' <summary>
        ''' None of the SQL in this class reads or writes this field; Initialize sets it to Skip and
        ''' SetToStruct leaves it there.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin      '更新指示(0:更新する、1:更新しない ※初期値は0　FILの時点で考慮する)

        '''=========================================================================
        ''' <summary>
        ''' 構造体の初期化
        ''' </summary>
        ''' <remarks></remarks>
        '''=========================================================================
        Public Sub Initialize()
            ' Empty strings matter to the write methods: an empty TRK_YMD or MNT_YMD makes
            ' FncInsert and FncUpdate use the server time instead.
            Me.CD = ""
            Me.NM1 = ""
            Me.NM2 = ""
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            Me.INPMAN_RM = ""
            ' -1 is the value FncLockMyRec treats as "counter unknown", so a struct passed to
            ' FncUpdate straight after Initialize skips the counter comparison.
            Me.CNTER = -1

            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub

    End Structure
#End Region

    '-----------------------------------------------------------------------------
    ' 共通メソッド
    '-----------------------------------------------------------------------------
#Region "摘要データ取得（汎用データセット型）"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ取得（汎用データセット型）
    ''' </summary>
    ''' <param name="PO_Ds">(OUT)データセット型の変数</param>
    ''' <param name="PI_TableNm">(IN)データセットにテーブルを作成する場合の名前を指定</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　15:該当データなし</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function GetTekiyou(ByRef PO_Ds As DataSet,
                               ByRef PI_TableNm As String,
                               ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 so that every Exit Try on failure, and any caught exception, returns
        ' -255; only the no-data branch (15) and the full success path (0) overwrite it.
        Dim iIntRet As Integer = -255
        Dim iComErr As Com01Def.Com01Err
        Dim strSQL As String

        Try
            '初期処理
            PO_ErrMsg = ""

            '引数チェック
            If PO_Ds Is Nothing Then
                ' Checked before any query because ExecuteAdapter fills this DataSet, and a table
                ' named PI_TableNm is where the caller expects the rows.
                PO_ErrMsg = "摘要データを設定するDataSetがNothingです"
                Exit Try
            End If

            '------------------------------------------------
            '処理データ取得
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            ' An empty code drops the TEKI_CD condition, so the query returns every code of the
            ' current company, sorted by TEKI_CD.
            strSQL = FncMakeSqlRead("")

            'SQL発行（該当データなしの場合はiComRetに"Inv"が返る）
            iComErr = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            ' Values below Ok count as failures and Inv as an empty result; any other non-negative
            ' value falls through and is reported as success with 0.
            If iComErr < Com01Def.Com01Err.Ok Then
                '取得に失敗
                PO_ErrMsg = "摘要マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iComErr = Com01Def.Com01Err.Inv Then
                'データなし
                iIntRet = 15  '該当データなし(戻値=15)
                Exit Try
            End If

            iIntRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message gets the exception
            ' text followed by this class's type name and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        End Try

        ' The DataSet belongs to the caller, so unlike the list and single-row readers nothing is
        ' disposed here.
        Return iIntRet

    End Function
#End Region

    '-----------------------------------------------------------------------------
    ' 個別メソッド
    '-----------------------------------------------------------------------------
#Region "読込SQL作成"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ読込用SQL作成
    ''' </summary>
    ''' <param name="PI_Cd">(IN)摘要コード（空文字の場合は全件）</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        ' Builds the shared SELECT for both GetTekiyou overloads and GetOneTekiyou; the column
        ' aliases it produces are exactly the names SetToStruct reads.
        Dim strSQL As String = ""

        strSQL = ""
        strSQL = "SELECT "
        strSQL &= " TEK.TEKI_CD, "                       '摘要コード
        strSQL &= " TEK.TEKI_NM1, "                      '摘要名称1
        strSQL &= " TEK.TEKI_NM2, "                      '摘要名称2
        strSQL &= " TEK.TRK_YMD, "                       '登録年月日
        strSQL &= " TEK.MNT_YMD, "                       '修正年月日
        strSQL &= " TEK.INPMAN, "                        '登録者コード
        strSQL &= " TEK.CNTER "                          'カウンタ
        ' IsNull turns a missing staff name into an empty string, so SetToStruct's CStr on
        ' INPMAN_RM gets text even when no M29_TANTO row matches.
        strSQL &= " ,IsNull(TNT.TAN_RM, '') AS INPMAN_RM " '登録者名
        strSQL &= "FROM "
        strSQL &= " M08_TEKIYOU AS TEK "
        ' LEFT JOIN keeps a summary row even when its INPMAN has no matching staff record for this
        ' company, rather than dropping it from the result.
        strSQL &= "LEFT JOIN M29_TANTO AS TNT ON "
        strSQL &= " TNT.TAN_CD = TEK.INPMAN AND "
        ' The staff lookup is limited to the same company code as the summary rows, so a staff
        ' code used by several companies matches only once.
        strSQL &= " TNT.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        strSQL &= "WHERE "
        ' The TEKI_CD condition ends in AND so the company condition that follows completes it;
        ' with a code of A'1 it becomes TEK.TEKI_CD = 'A''1' AND, and with an empty code WHERE
        ' starts directly with the company condition.
        If PI_Cd <> "" Then
            strSQL &= " TEK.TEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "   '摘要コード
        End If
        strSQL &= " TEK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "   '会社コード
        ' Fixed ordering by code lets GetOneTekiyou take row 0 and gives the list overload its
        ' rows in code order.
        strSQL &= "ORDER BY TEK.TEKI_CD ASC "

        Return strSQL

    End Function
#End Region

#Region "摘要データ取得"
    '''=========================================================================
    ''' <summary>
    ''' 構造体にセット
    ''' </summary>
    ''' <param name="PI_DataRow">(IN)当クラスのテーブルデータ</param>
    ''' <param name="PO_Struct">(OUT)項目構造体</param>
    ''' <remarks></remarks>
    '''=========================================================================
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow,
                            ByRef PO_Struct As gtypTekiyou)

        'テーブルデータを構造体にセット
        Do
            '初期化
            PO_Struct.Initialize()

            'SQLで取得したデータをセット
            With PI_DataRow
                ' The Do loop with an unconditional Exit Do runs its body exactly once. Initialize
                ' first resets every field, including KousinSiji, which no column fills.
                PO_Struct.CD = CStr(.Item("TEKI_CD"))        '摘要コード
                PO_Struct.NM1 = CStr(.Item("TEKI_NM1"))      '摘要名称1
                PO_Struct.NM2 = CStr(.Item("TEKI_NM2"))      '摘要名称2
                ' CDate plus the invariant format gives the same text whatever the thread culture;
                ' a DBNull date makes CDate throw, which the calling method's Catch turns into
                ' PO_ErrMsg.
                PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '登録年月日
                PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) '修正年月日
                PO_Struct.INPMAN = CStr(.Item("INPMAN"))     '登録者コード
                ' Comes from the IsNull alias in FncMakeSqlRead, not from M08_TEKIYOU itself.
                PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM")) '登録者名
                PO_Struct.CNTER = CInt(.Item("CNTER"))        'カウンタ
            End With
            Exit Do
        Loop

    End Sub
#End Region

#Region "摘要データ一覧取得"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ取得
    ''' </summary>
    ''' <param name="PO_DataList">(OUT)摘要データ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　15:該当データなし</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function GetTekiyou(ByRef PO_DataList As List(Of gtypTekiyou),
                               ByRef PO_ErrMsg As String) As Integer

        ' Fills the list with every summary row of the current company; 15 means the query found
        ' none and the list stays empty.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim odsReader As DataSet = Nothing 'データセットリーダ
        ' gtypTekiyou is a Structure, so each Add stores a copy and reusing r_struc for the next
        ' row leaves entries already in the list unchanged.
        Dim r_struc As gtypTekiyou 'データ格納用構造体

        Try
            '初期処理
            PO_ErrMsg = ""

            'リストのクリア
            '引数チェック
            If PO_DataList Is Nothing Then
                ' Returned with -255 before any query, and the list is not touched.
                PO_ErrMsg = "摘要データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared only after the Nothing check, so on a later failure the caller sees an empty
            ' list or a partial one, never leftovers from an earlier call.
            PO_DataList.Clear()

            '------------------------------------------------
            '一覧データ取得
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            strSQL = FncMakeSqlRead("")

            'データセットリーダーのインスタンス生成
            odsReader = New DataSet

            'SQL発行（該当データなしの場合はiComRetに"Inv"が返る）
            iComErr = m_Com01.ExecuteAdapter(strSQL, odsReader, "")

            'エラーの場合
            If iComErr < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "摘要マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iComErr = Com01Def.Com01Err.Inv Then
                'データなし
                iIntRet = 15  '該当データなし(戻値=15)

                'データセットの解放
                odsReader.Dispose()
                ' Set to Nothing after disposing so the Finally block does not dispose the same
                ' DataSet a second time.
                odsReader = Nothing
                Exit Try
            End If

            '全てのレコードを取り出してリストに格納
            For i As Integer = 0 To odsReader.Tables(0).Rows.Count - 1
                '構造体にセット
                SetToStruct(odsReader.Tables(0).Rows(i), r_struc)

                'リストに追加
                PO_DataList.Add(r_struc)
            Next

            'データセットの解放
            odsReader.Dispose()
            odsReader = Nothing

            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'データセットの解放
            Try
                ' Covers the paths that leave through Exit Try or an exception while odsReader is
                ' still set; errors during this cleanup are swallowed so they cannot replace the
                ' result code.
                If odsReader IsNot Nothing Then
                    odsReader.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iIntRet

    End Function
#End Region

#Region "摘要データ個別取得"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ個別取得
    ''' </summary>
    ''' <param name="PI_Cd">(IN)摘要コード</param>
    ''' <param name="PO_Data">(OUT)摘要データ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　15:該当データなし</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function GetOneTekiyou(ByRef PI_Cd As String,
                                  ByRef PO_Data As gtypTekiyou,
                                  ByRef PO_ErrMsg As String) As Integer

        ' Reads one code; returns 0 with PO_Data filled, 15 when no row matches, -255 on failure
        ' with PO_Data left in its initialized state.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim odsReader As DataSet = Nothing 'データセットリーダ

        Try
            '初期処理
            PO_ErrMsg = ""
            ' Reset before the query so that on 15 or an error the caller gets empty strings and
            ' CNTER -1 rather than stale values.
            PO_Data.Initialize()

            '------------------------------------------------
            '一覧データ取得
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            ' Row 0 is taken further down; with an empty PI_Cd the filter is dropped, and row 0 is
            ' then the lowest code of the company because of the ORDER BY.
            strSQL = FncMakeSqlRead(PI_Cd)

            'データセットリーダーのインスタンス生成
            odsReader = New DataSet

            'SQL発行（該当データなしの場合はiComRetに"Inv"が返る）
            iComErr = m_Com01.ExecuteAdapter(strSQL, odsReader, "")
            ' Same split as the other readers: below Ok is a read failure, Inv is "no such code"
            ' and returns 15.
            If iComErr < Com01Def.Com01Err.Ok Then
                '取得に失敗
                PO_ErrMsg = "摘要マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf iComErr = Com01Def.Com01Err.Inv Then
                'データなし
                iIntRet = 15  '該当データなし(戻値=15)
                'データセットの解放
                odsReader.Dispose()
                odsReader = Nothing
                Exit Try
            End If

            '構造体にセット
            SetToStruct(odsReader.Tables(0).Rows(0), PO_Data)

            'データセットの解放
            odsReader.Dispose()
            odsReader = Nothing

            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'データセットの解放
            Try
                If odsReader IsNot Nothing Then
                    odsReader.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iIntRet

    End Function
#End Region

#Region "摘要データ追加"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ追加
    ''' </summary>
    ''' <param name="PI_AddStruct">(IN)追加データ</param>
    ''' <param name="PI_CanCommit">(IN)TRUE:当関数内でCommit/ROLLBACK処理する</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　-100:主キー重複　-115:他の端末で処理中のためロックエラー</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function FncInsert(ByRef PI_AddStruct As gtypTekiyou,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Inserts one row with CNTER 0; returns 0, -100 for a duplicate key, -115 for a lock
        ' error, and -255 for a transaction start failure, other SQL errors or exceptions.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim bolBegin As Boolean = False 'BeginTrn関数のコール有無
        Dim strSQL As String

        Try
            '初期処理
            PO_ErrMsg = ""

            '------------------------------------------------
            '摘要データ追加
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            ' The SQL is built before any transaction is opened, so a failure while building it
            ' needs no rollback.
            strSQL = "INSERT INTO M08_TEKIYOU ("
            strSQL &= " KAISYA_CD, "                         '会社コード
            strSQL &= " TEKI_CD, "                           '摘要コード
            strSQL &= " TEKI_NM1, "                          '摘要名称1
            strSQL &= " TEKI_NM2, "                          '摘要名称2
            strSQL &= " TRK_YMD, "                           '登録年月日
            strSQL &= " MNT_YMD, "                           '修正年月日
            strSQL &= " INPMAN, "                            '登録者コード
            strSQL &= " CNTER "                              'カウンタ
            strSQL &= ") VALUES ("
            strSQL &= "'" & FK01.gstrKaiCd & "', "           '会社コード
            strSQL &= "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "          '摘要コード
            ' The N prefix marks the names as Unicode literals; both names go through Com06_ForSql
            ' while the code and INPMAN only have quotes doubled.
            strSQL &= "N'" & Com06.Com06_ForSql(PI_AddStruct.NM1, False) & "', "   '摘要名称1
            strSQL &= "N'" & Com06.Com06_ForSql(PI_AddStruct.NM2, False) & "', "   '摘要名称2
            '登録年月日
            If PI_AddStruct.TRK_YMD <> "" Then
                ' A caller-supplied date is sent as text with quotes doubled, so it must be in a
                ' form the database can convert to the column's type.
                strSQL &= "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                ' When no date is supplied, the value returned by GetSvrTime is written, so
                ' TRK_YMD and MNT_YMD of a new row match each other when both are empty.
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            '修正年月日
            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL &= "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL &= "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "      '登録者コード
            ' A new row always starts at counter 0, whatever CNTER the struct holds; the first
            ' update raises it to 1.
            strSQL &= "0 "                                   'カウンタ(**)
            strSQL &= ") "

            ' Only in this branch does bolBegin become True, which is what later allows Finally to
            ' roll back a transaction this method opened itself.
            If PI_CanCommit = True Then
                'コネクション取得失敗
                iComErr = m_Com01.BeginTrans()
                If iComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                'BeginTrn関数コールフラグセット
                bolBegin = True
            End If

            '挿入実行
            iComErr = m_Com01.RunSql(strSQL, 0)
            ' Only Ok continues to the commit; each other outcome leaves through Exit Try with its
            ' own code and the summary code in the message.
            Select Case iComErr
                Case Com01Def.Com01Err.Ok
                    '正常

                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_AddStruct.CD & "])"
                    ' The message tells the user that another terminal registered the same code,
                    ' so the caller can treat -100 as "pick another code".
                    iIntRet = -100
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    '他の端末で処理中のためロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_AddStruct.CD & "])"
                    iIntRet = -115
                    Exit Try

                ' iIntRet is not set here, so unlisted errors return -255.
                Case Else
                    '失敗
                    PO_ErrMsg = "摘要マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_AddStruct.CD & "])"
                    Exit Try
            End Select

            ' bolBegin is cleared right after Commit so the Finally block cannot roll back work
            ' that is already committed.
            If PI_CanCommit = True Then
                'COMMIT
                m_Com01.Commit()
                '呼び出し側がCommitする
                'BeginTrn関数コールフラグを戻す（ROLLBACKの制御のため）
                bolBegin = False
            End If

            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'ROLLBACK
            If iIntRet <> 0 And PI_CanCommit = True And bolBegin = True Then
                ' Rolls back only when this call opened the transaction and the result is not 0;
                ' with PI_CanCommit False the caller decides whether to roll back.
                m_Com01.RollBack()
                bolBegin = False
            End If

        End Try

        Return iIntRet


    End Function
#End Region

    '-----------------------------------------------------------------------------
#Region "摘要データ更新"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データの更新
    ''' </summary>
    ''' <param name="PI_UpdStruct">(IN)更新データ</param>
    ''' <param name="PI_CanCommit">(IN)TRUE:当関数内でCommit/ROLLBACK処理する</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　-100:ロック取得前のカウンタ不一致(主キーは存在する)　-115:他の端末で処理中のためロックエラー</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTekiyou,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Updates names, MNT_YMD and INPMAN of one code after locking it; returns 0, the
        ' FncLockMyRec code (-100, -115, -150 or -255) on a lock problem, -115 on an update lock
        ' error, and -255 otherwise.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim bolBegin As Boolean = False 'BeginTrn関数のコール有無
        Dim strSQL As String
        Dim iRecsu As Integer 'SQL発行後の処理件数

        Dim iLockRet As Integer 'ロック時の関数戻り値

        Try
            '初期処理
            PO_ErrMsg = ""

            ' The transaction is opened before FncLockMyRec so that the UPDLOCK taken there can
            ' stay in force until this method's UPDATE and Commit.
            If PI_CanCommit = True Then
                'コネクション取得失敗
                iComErr = m_Com01.BeginTrans()
                If iComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                'BeginTrn関数コールフラグセット
                bolBegin = True
            End If

            'ロックの取得（内部でリトライ処理有）
            iLockRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' Any non-zero lock result is passed on unchanged, so a counter mismatch reaches the
            ' caller as -100 and a deleted row as -150.
            If iLockRet <> 0 Then
                'ロックエラー
                iIntRet = iLockRet
                Exit Try
            End If

            '------------------------------------------------
            '更新実行
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            ' TRK_YMD is not in the SET list, so an update never changes the registration date.
            strSQL = "UPDATE M08_TEKIYOU SET "
            strSQL &= " TEKI_NM1 = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM1, False) & "', "  '摘要名称1（**）
            strSQL &= " TEKI_NM2 = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM2, False) & "', "  '摘要名称2（**）
            '修正年月日
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL &= " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSQL &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL &= " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', " '登録者コード
            ' Incremented on the server side, so a caller that read CNTER 3 and updated it leaves
            ' 4, and a second terminal still holding 3 then gets -100 from FncLockMyRec.
            strSQL &= " CNTER = (CNTER + 1) " 'カウンタ(**)
            strSQL &= "WHERE "
            ' The same code and company pair that FncLockMyRec locked identifies the row to
            ' change.
            strSQL &= " TEKI_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "  '摘要コード
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "     '会社コード

            '更新実行
            iComErr = m_Com01.RunSql(strSQL, iRecsu)
            Select Case iComErr
                Case Com01Def.Com01Err.Ok
                    ' Exactly one row must change; a row count of 0 leaves the result at -255, and
                    ' the Finally block then rolls back when this method owns the transaction.
                    If iRecsu <> 1 Then
                        ' 更新対象なし
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_UpdStruct.CD & "])"
                        Exit Try
                    End If
                    '正常

                Case Com01Def.Com01Err.LockErr
                    '他の端末で処理中のためロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_UpdStruct.CD & "])"
                    iIntRet = -115
                    Exit Try

                ' Unlisted errors, including a duplicate key, leave iIntRet at -255.
                Case Else
                    '失敗
                    PO_ErrMsg = "摘要マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_UpdStruct.CD & "])"
                    Exit Try
            End Select

            ' Commit also ends the UPDLOCK taken by FncLockMyRec when this method owns the
            ' transaction.
            If PI_CanCommit = True Then
                'COMMIT
                m_Com01.Commit()
                '呼び出し側がCommitする
                'BeginTrn関数コールフラグを戻す（ROLLBACKの制御のため）
                bolBegin = False
            End If

            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'ROLLBACK
            If iIntRet <> 0 And PI_CanCommit = True And bolBegin = True Then
                ' Also releases the row lock from FncLockMyRec when the lock succeeded but the
                ' update failed.
                m_Com01.RollBack()
                bolBegin = False
            End If

        End Try

        Return iIntRet

    End Function
#End Region

#Region "摘要データ削除"
    '''=========================================================================
    ''' <summary>
    ''' 摘要データ削除
    ''' </summary>
    ''' <param name="PI_Cd">(IN)コード</param>
    ''' <param name="PI_CanCommit">(IN)TRUE:当関数内でCommit/ROLLBACK処理する</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常　-1:異常　-115:他の端末で処理中のためロックエラー</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function FncDelete(ByVal PI_Cd As String,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        ' Deletes one code of the current company; returns 0, -115 on a lock error, -255 on other
        ' failures. No FncLockMyRec or counter check is done.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim bolBegin As Boolean = False 'BeginTrn関数のコール有無
        Dim strSQL As String

        Try
            '初期処理
            PO_ErrMsg = ""

            '------------------------------------------------
            '摘要データ削除
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            strSQL = "DELETE FROM M08_TEKIYOU "
            strSQL &= "WHERE "
            ' Quotes in the code are doubled so a code such as A'1 is matched as written.
            strSQL &= " TEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "        '摘要コード
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' " '会社コード

            If PI_CanCommit = True Then
                'コネクション取得失敗
                iComErr = m_Com01.BeginTrans()
                If iComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                'BeginTrn関数コールフラグセット
                bolBegin = True
            End If

            '削除実行
            iComErr = m_Com01.RunSql(strSQL, 0)
            ' The affected row count is not read, so deleting a code that does not exist still
            ' returns 0 when RunSql reports Ok.
            Select Case iComErr
                Case Com01Def.Com01Err.Ok
                    '正常

                Case Com01Def.Com01Err.LockErr
                    '他の端末で処理中のためロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                    iIntRet = -115
                    Exit Try

                Case Else
                    '失敗
                    PO_ErrMsg = "摘要マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            If PI_CanCommit = True Then
                'COMMIT
                m_Com01.Commit()
                '呼び出し側がCommitする
                'BeginTrn関数コールフラグを戻す（ROLLBACKの制御のため）
                bolBegin = False
            End If

            ' With PI_CanCommit False the delete is only done inside the caller's transaction and
            ' becomes permanent when the caller commits.
            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'ROLLBACK
            If iIntRet <> 0 And PI_CanCommit = True And bolBegin = True Then
                ' Rolls back only a transaction this call opened and did not commit.
                m_Com01.RollBack()
                bolBegin = False
            End If
        End Try

        Return iIntRet

    End Function
#End Region

#Region "ロック取得"
    '''=========================================================================
    ''' <summary>
    ''' ロック取得
    ''' </summary>
    ''' <param name="PI_Cd">(IN)コード</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_OldCnter">(IN)排他処理を行う場合は古いカウンタ値(不明の場合は-1)</param>
    ''' <returns>0:正常　-1:異常　-100:カウンタ不一致　-115:他の端末で処理中のためロックエラー　-150:他の端末により削除済</returns>
    ''' <remarks></remarks>
    '''=========================================================================
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                ByRef PO_ErrMsg As String,
                                Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Checks and locks one row before a write; returns 0, -100 on counter mismatch, -115 on a
        ' lock error, -150 when the row is gone, and -255 on other failures.
        Dim iIntRet As Integer = -255 'C_ERR
        Dim iComErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim odsReader As DataSet = Nothing 'データセットリーダ
        Dim iNowCnter As Integer 'DBから取得した現在のカウンタ

        Try
            '初期処理
            PO_ErrMsg = ""

            '------------------------------------------------
            '一覧データ取得
            '------------------------------------------------
            'SQL文作成
            strSQL = ""
            ' The SQL Server UPDLOCK hint holds an update lock on the row until the enclosing
            ' transaction ends, so two terminals cannot both pass this check for the same code and
            ' then update.
            strSQL = "SELECT CNTER FROM M08_TEKIYOU WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " TEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "        '摘要コード
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' " '会社コード

            'データセットリーダーのインスタンス生成
            odsReader = New DataSet

            'SQL発行（該当データなしの場合はiComRetに"Inv"が返る）
            iComErr = m_Com01.ExecuteAdapter(strSQL, odsReader, "")
            Select Case iComErr
                ' With PI_OldCnter -1 the row only needs to exist; otherwise the stored CNTER must
                ' equal it, for example stored 5 against a passed 4 gives -100.
                Case Com01Def.Com01Err.Ok
                    'OK

                    If PI_OldCnter <> -1 Then
                        'カウンタのチェック

                        '現在のカウンターを取得
                        iNowCnter = CInt(odsReader.Tables(0).Rows(0).Item("CNTER"))

                        'カウンタの比較
                        If iNowCnter <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                            iIntRet = -100
                            Exit Try
                        End If
                    End If

                ' This path returns -115, and FncUpdate passes it on unchanged.
                Case Com01Def.Com01Err.LockErr
                    '他の端末で処理中のためロックエラー
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                    iIntRet = -115
                    Exit Try

                ' Inv means the SELECT found no row, so the code was deleted after the caller read
                ' it.
                Case Com01Def.Com01Err.Inv
                    '他の端末で削除されている
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                    iIntRet = -150
                    Exit Try

                ' Unlisted errors leave iIntRet at -255 and odsReader is disposed in Finally.
                Case Else
                    'ロックエラー
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(摘要マスタ　摘要コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            'データセットの解放
            odsReader.Dispose()
            odsReader = Nothing

            ' 0 is reached only after the row exists and, when requested, its counter matched; the
            ' lock itself remains in the open transaction.
            iIntRet = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                         sf.GetMethod.Name

        Finally
            'データセットの解放
            Try
                If odsReader IsNot Nothing Then
                    odsReader.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iIntRet

    End Function
#End Region
End Class
