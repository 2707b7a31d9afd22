' Reads and maintains rows of the C02_HANB_NDO table through the Com01 object held in Database,
' each row scoped to one KAISYA_CD that the read and write methods take from FK01.gstrKaiCd when
' the caller passes an empty one. Reads build their SELECT in FncMakeSqlRead, fill a DataSet
' through ExecuteAdapter and copy rows into gtypHanbNdo values with SetToStruct. Writes build
' literal SQL with text escaped by FncSqlStr, open a transaction of their own only when
' PI_CanCommit is True, and roll it back in Finally on any non-zero result. FncUpdate first takes
' an update lock and compares the CNTER read earlier through FncLockMyRec, and FncDelete first
' asks FncDeleteCheck whether twelve other tables still use the same settlement date. Apart from
' the constructor, the public methods report through an Integer code plus PO_ErrMsg, catching
' exceptions into the message.
Option Strict On
Option Explicit On

''' <summary>
''' Database is the only instance state, and every query, BeginTrans, Commit and RollBack goes
''' through it, so with PI_CanCommit False the writes run in whatever transaction state that Com01
''' already has.
''' </summary>
Public Class CLS_C02_HanbNdo

    '定数定義
    Private Const C_CLASS_NAME As String = "CLS_C02_HanbNdo"
    ''' <summary>DbAccessクラスメンバー</summary>
    Public Database As Com01

    ''' <summary>
    ''' CLS_C02_HanbNdoクラス初期化
    ''' </summary>
    ''' <param name="PI_Com01">I :DbAccessクラス</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)

        'DbAccessクラスの保存
        If PI_Com01 Is Nothing Then
            ' Rejecting Nothing here lets every other method call Database without checking it
            ' first.
            Throw New Exception("CLS_C02_HanbNdo初期化エラー  PI_Com01がNothingです")
        Else
            Database = PI_Com01
        End If

    End Sub

    ''' <summary>販売年度マスタRECORD取得関数(全件取得 ListBox用)</summary>
    ''' <param name="PO_DataList">O :販売年度データ</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード ※省略可</param>
    ''' <returns>0:OK
    '''         15:Read0件
    '''       -255:エラー
    ''' </returns>
    ''' <remarks>会社コードに該当する販売年度マスタのレコードを読み込む</remarks>
    Public Function GetHanbNdo(ByRef PO_DataList As List(Of gtypHanbNdo), ByRef PO_ErrMsg As String,
                               Optional PI_KaisyaCd As String = "") As Integer

        Dim wrtSql As String                'SQL分
        Dim wrtDs As DataSet = Nothing      'データセット(データ参照先)
        Dim wrtData As gtypHanbNdo          '販売年度マスタINFO取得用
        ' Stays -255 unless a path below sets it, so every Exit Try without an assignment reports
        ' a general error.
        Dim rtnCode As Integer = -255       '関数戻り値
        Dim iCan As Com01Def.Com01Err

        ' One value is reused for every row; because gtypHanbNdo is a Structure, List.Add stores a
        ' copy, so the list entries stay distinct.
        wrtData = New gtypHanbNdo

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "販売年度データを設定するリストがNothingです"
                ' Exit Try jumps to Finally with rtnCode still -255 and the list untouched.
                Exit Try
            End If
            'リストの初期化
            PO_DataList.Clear()

            'SQL文作製 
            wrtSql = ""
            ' An empty settlement date makes FncMakeSqlRead drop the SETL_YMD filter, so every row
            ' of the company is read, ordered by KISU.
            wrtSql = FncMakeSqlRead("", PI_KaisyaCd)

            wrtDs = New DataSet

            ' An empty table name is passed here; the rows are read back below as Tables(0),
            ' whatever name the table gets.
            iCan = Database.ExecuteAdapter(wrtSql, wrtDs, "")

            'ｴﾗｰﾁｪｯｸ
            If iCan < 0 Then
                ' Negative Com01Err values are failures; PO_ErrMsg gets a fixed text and the code
                ' stays -255.
                PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '取得件数のチェック
            If iCan = Com01Def.Com01Err.Inv Then
                ' Com01Err.Inv passes the negative check and stands for no rows read, which this
                ' method reports as 15 with PO_DataList left empty after the Clear above.
                rtnCode = 15
                wrtDs.Dispose()
                wrtDs = Nothing
                Exit Try
            End If

            ' Rows arrive in ascending KISU order from the ORDER BY, so PO_DataList keeps that
            ' order.
            For i As Integer = 0 To wrtDs.Tables(0).Rows.Count - 1
                Dim r As DataRow = wrtDs.Tables(0).Rows(i)
                'DATASETより1行を構造体に格納
                SetToStruct(r, wrtData)

                'リストへ格納
                PO_DataList.Add(wrtData)
            Next i

            '後処理
            wrtDs.Dispose()
            ' Clearing the reference keeps the Finally block from disposing the same DataSet a
            ' second time.
            wrtDs = Nothing

            rtnCode = 0 '正常終了

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message is the exception text, a
            ' blank line, this class's type name, a line break and the method name; rtnCode stays
            ' -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        Finally
            ' Disposal is wrapped so a failure while cleaning up cannot replace the return code or
            ' the message already set.
            Try
                If wrtDs IsNot Nothing Then
                    wrtDs.Dispose()
                End If
            Catch ex As Exception
                '無視
            End Try
        End Try

        Return rtnCode

    End Function

    ''' <summary>
    ''' Copies one C02_HANB_NDO row into PO_Struct field by field; PO_Struct is ByRef, so the
    ''' caller's value is changed. Initialize runs first, so KousinSiji, which has no column read
    ''' here, always comes back as MstDef.defKousin.Skip.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypHanbNdo)

        PO_Struct.Initialize()

        With PI_DataRow
            'データをセット
            PO_Struct.SETL_YMD = CStr(.Item("SETL_YMD"))                '決算年月日
            PO_Struct.KISU = CInt(.Item("KISU"))                        '期数
            PO_Struct.FROM_YMD = CStr(.Item("FROM_YMD"))                '開始日
            PO_Struct.TO_YMD = CStr(.Item("TO_YMD"))                    '終了日
            PO_Struct.MON_SIMYMD_1 = CStr(.Item("MON_SIMYMD_1"))        '月締日１
            PO_Struct.MON_SIMYMD_2 = CStr(.Item("MON_SIMYMD_2"))        '月締日２
            PO_Struct.MON_SIMYMD_3 = CStr(.Item("MON_SIMYMD_3"))        '月締日３
            PO_Struct.MON_SIMYMD_4 = CStr(.Item("MON_SIMYMD_4"))        '月締日４
            PO_Struct.MON_SIMYMD_5 = CStr(.Item("MON_SIMYMD_5"))        '月締日５
            PO_Struct.MON_SIMYMD_6 = CStr(.Item("MON_SIMYMD_6"))        '月締日６
            PO_Struct.MON_SIMYMD_7 = CStr(.Item("MON_SIMYMD_7"))        '月締日７
            PO_Struct.MON_SIMYMD_8 = CStr(.Item("MON_SIMYMD_8"))        '月締日８
            PO_Struct.MON_SIMYMD_9 = CStr(.Item("MON_SIMYMD_9"))        '月締日９
            PO_Struct.MON_SIMYMD_10 = CStr(.Item("MON_SIMYMD_10"))      '月締日１０
            PO_Struct.MON_SIMYMD_11 = CStr(.Item("MON_SIMYMD_11"))      '月締日１１
            PO_Struct.MON_SIMYMD_12 = CStr(.Item("MON_SIMYMD_12"))      '月締日１２
            ' Both timestamps are formatted with the invariant culture, so the slashes and colons
            ' do not depend on the client's regional settings; FncInsert and FncUpdate write these
            ' strings back as quoted literals.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))                    '入力者
            ' CNTER is kept so FncUpdate can pass it to FncLockMyRec as the counter seen at read
            ' time.
            PO_Struct.CNTER = CInt(.Item("CNTER"))                      'カウンタ
        End With

    End Sub

    ''' <summary>販売年度マスタRECORD取得関数(直接データセットにセット)</summary>
    ''' <param name="PO_Ds">O :販売年度データ</param>
    ''' <param name="PI_TableNm">I :テーブル名</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード ※省略可</param>
    ''' <returns>0:OK
    '''         15:Read0件
    '''       -255:エラー
    ''' </returns>
    ''' <remarks>会社コードに該当する販売年度マスタのレコードを読み込む</remarks>
    Public Function GetHanbNdo(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String,
                           ByRef PO_ErrMsg As String, Optional PI_KaisyaCd As String = "") As Integer

        Dim wrtSql As String                'SQL分
        Dim rtnCode As Integer = -255       '関数戻り値
        Dim iCan As Com01Def.Com01Err

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_Ds Is Nothing Then
                ' The caller owns PO_Ds; this overload never creates or disposes it, which is why
                ' it has no Finally block.
                PO_ErrMsg = "販売年度データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文作製 
            wrtSql = ""
            wrtSql = FncMakeSqlRead("", PI_KaisyaCd)

            ' Rows are filled into the caller's DataSet under the table name PI_TableNm instead of
            ' being copied into structures.
            iCan = Database.ExecuteAdapter(wrtSql, PO_Ds, PI_TableNm)

            'ｴﾗｰﾁｪｯｸ
            If iCan < 0 Then
                PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '取得件数のチェック
            If iCan = Com01Def.Com01Err.Inv Then
                ' Zero rows give 15 here just as in the list overload.
                rtnCode = 15
                Exit Try
            End If

            '正常終了
            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        End Try

        Return rtnCode

    End Function

    ''' <summary>SQL文字列リテラル用のエスケープ関数</summary>
    ''' <param name="PI_Value">I :値</param>
    ''' <returns>シングルクォートを二重化した値</returns>
    Private Shared Function FncSqlStr(ByVal PI_Value As String) As String

        ' Nothing becomes an empty string so Replace is never called on Nothing, and an unset
        ' field is written as ''.
        If PI_Value Is Nothing Then
            Return ""
        End If

        ' Doubling each single quote keeps the value inside its quoted literal, e.g. a'b is
        ' written as 'a''b'.
        Return PI_Value.Replace("'", "''")

    End Function

    ''' <summary>販売年度マスタrecord取得用SQL文字列編集関数</summary>
    ''' <param name="PI_SetlYmd">I :決算年月日 ※""の時は全件</param>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <returns>作製したSQL文</returns>
    ''' <remarks>引数にてSQL文を編集する</remarks>
    Private Function FncMakeSqlRead(ByVal PI_SetlYmd As String, Optional PI_KaisyaCd As String = "") As String

        Dim strSql As String                'SQL分

        'SQL文作製 
        strSql = ""
        strSql = ""
        ' WHERE is always followed by the KAISYA_CD condition added below, so the optional
        ' SETL_YMD condition can end with AND without leaving the clause incomplete.
        strSql = "SELECT "
        strSql += " C.*  "
        strSql += "FROM "
        strSql += " C02_HANB_NDO AS C "
        strSql += "WHERE "

        ' With PI_SetlYmd "X" and PI_KaisyaCd "A1" the text becomes SELECT C.* FROM C02_HANB_NDO
        ' AS C WHERE C.SETL_YMD = 'X' AND C.KAISYA_CD = 'A1' ORDER BY C.KISU ASC, apart from
        ' spacing.
        If (PI_SetlYmd <> "") Then
            strSql += " C.SETL_YMD = '" & FncSqlStr(PI_SetlYmd) & "' AND "
        End If

        If (PI_KaisyaCd <> "") Then
            strSql += " C.KAISYA_CD = '" & FncSqlStr(PI_KaisyaCd) & "' "
        Else
            ' An empty company code is replaced by FK01.gstrKaiCd, so every read is limited to one
            ' company.
            strSql += " C.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' " 'グローバル変数より代用
        End If

        'ORDER
        strSql += "ORDER BY C.KISU ASC "

        Return strSql

    End Function

    ''' <summary>販売年度マスタrecord取得関数</summary>
    ''' <param name="PI_SetlYmd">I :決算年月日 </param>
    ''' <param name="PO_Data">O :取得した販売年度データ</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <returns>0:OK 15:Read0件 -255:エラー</returns>
    ''' <remarks></remarks>
    Public Function GetOneHanbNdo(ByRef PI_SetlYmd As String, ByRef PO_Data As gtypHanbNdo, ByRef PO_ErrMsg As String,
                                  Optional PI_KaisyaCd As String = "") As Integer

        Dim wrtSql As String                'SQL分
        Dim wrtDs As DataSet = Nothing      'データセット(データ参照先)
        Dim rtnCode As Integer = -255       '関数戻り値
        Dim iCan As Com01Def.Com01Err

        ' PO_Data is reset before any query, so after a failure or a zero-row result the caller
        ' sees the Initialize defaults, such as KISU 1 and CNTER -1.
        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '構造体初期化
            PO_Data.Initialize()

            'SQL文作製 
            wrtSql = ""
            ' Only the first returned row, Rows(0), is copied below; with an empty PI_SetlYmd the
            ' date filter is dropped and that is the company's row with the lowest KISU.
            wrtSql = FncMakeSqlRead(PI_SetlYmd, PI_KaisyaCd)

            wrtDs = New DataSet

            iCan = Database.ExecuteAdapter(wrtSql, wrtDs, "")

            'ｴﾗｰﾁｪｯｸ
            If iCan < 0 Then
                PO_ErrMsg = "販売年度マスタの読み込みに失敗しました。"
                Exit Try
            End If

            '取得件数のチェック
            If iCan = Com01Def.Com01Err.Inv Then
                ' Zero rows give 15 with PO_Data still holding the Initialize defaults.
                rtnCode = 15
                wrtDs.Dispose()
                wrtDs = Nothing
                Exit Try
            End If

            'データをセット
            SetToStruct(wrtDs.Tables(0).Rows(0), PO_Data)

            '後処理
            wrtDs.Dispose()
            wrtDs = Nothing

            '正常終了
            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        Finally
            Try
                If wrtDs IsNot Nothing Then
                    wrtDs.Dispose()
                End If
            Catch ex As Exception
                '無視
            End Try
        End Try

        Return rtnCode

    End Function

    ''' <summary>販売年度マスタINSERT関数</summary>
    ''' <param name="PI_AddStruct">I :追加する販売年度データ</param>
    ''' <param name="PI_CanCommit">I :コミットしてよいか</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <returns>0:OK -100:主キー重複 -115:他の端末で使用中 -255:他エラー  </returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypHanbNdo, ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String, Optional PI_KaisyaCd As String = "") As Integer

        Dim iCan As Com01Def.Com01Err
        ' True only while a transaction begun by this call is open; Finally rolls back only then,
        ' so a transaction opened elsewhere is not rolled back here.
        Dim tu As Boolean = False       'TRANした場合Trueとする
        Dim strSql As String            'SQL文
        Dim rtnCode As Integer = -255   '関数戻り値
        Dim strKaisyaCd As String       '会社コード

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '会社コードの設定
            If PI_KaisyaCd <> "" Then
                ' The chosen company code is written to KAISYA_CD and also quoted in the error
                ' messages below.
                strKaisyaCd = PI_KaisyaCd
            Else
                strKaisyaCd = FK01.gstrKaiCd
            End If

            'SQL文字列の編集
            strSql = ""
            ' Values are appended below in the same order as this column list; a new column has to
            ' go at the same position in both lists.
            strSql = "INSERT INTO C02_HANB_NDO ("
            strSql += " KAISYA_CD, "          '会社コード      
            strSql += " SETL_YMD, "           '決算年月日      
            strSql += " KISU, "               '期数            
            strSql += " FROM_YMD, "           '開始日          
            strSql += " TO_YMD, "             '終了日          
            strSql += " MON_SIMYMD_1, "       '月締日１        
            strSql += " MON_SIMYMD_2, "       '月締日２        
            strSql += " MON_SIMYMD_3, "       '月締日３        
            strSql += " MON_SIMYMD_4, "       '月締日４        
            strSql += " MON_SIMYMD_5, "       '月締日５        
            strSql += " MON_SIMYMD_6, "       '月締日６        
            strSql += " MON_SIMYMD_7, "       '月締日７        
            strSql += " MON_SIMYMD_8, "       '月締日８        
            strSql += " MON_SIMYMD_9, "       '月締日９        
            strSql += " MON_SIMYMD_10, "      '月締日１０      
            strSql += " MON_SIMYMD_11, "      '月締日１１      
            strSql += " MON_SIMYMD_12, "      '月締日１２      
            strSql += " TRK_YMD, "            '登録年月日日時  
            strSql += " MNT_YMD, "            '最終更新年月日  
            strSql += " INPMAN, "             '入力者          
            strSql += " CNTER "               'カウンタ
            strSql += ") VALUES ("
            strSql += "'" & FncSqlStr(strKaisyaCd) & "', "      '会社コード      
            strSql += "'" & FncSqlStr(PI_AddStruct.SETL_YMD) & "', "      '決算年月日      
            ' KISU is an Integer and goes into the text without quotes or escaping.
            strSql += "" & PI_AddStruct.KISU & ", "            '期数            
            strSql += "'" & FncSqlStr(PI_AddStruct.FROM_YMD) & "', "      '開始日          
            strSql += "'" & FncSqlStr(PI_AddStruct.TO_YMD) & "', "        '終了日          
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_1) & "', "  '月締日１        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_2) & "', "  '月締日２        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_3) & "', "  '月締日３        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_4) & "', "  '月締日４        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_5) & "', "  '月締日５        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_6) & "', "  '月締日６        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_7) & "', "  '月締日７        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_8) & "', "  '月締日８        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_9) & "', "  '月締日９        
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_10) & "', " '月締日１０   
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_11) & "', " '月締日１１   
            strSql += "'" & FncSqlStr(PI_AddStruct.MON_SIMYMD_12) & "', " '月締日１２   
            ' An empty TRK_YMD is replaced by the value of FK01.gcnnMain.GetSvrTime(False), quoted
            ' but not passed through FncSqlStr.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSql += "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "       '登録年月日日時  
            Else
                strSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            ' MNT_YMD follows the same rule on its own, so a supplied registration time can be
            ' paired with a generated update time.
            If PI_AddStruct.MNT_YMD <> "" Then
                strSql += "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "       '最終更新年月日  
            Else
                strSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            strSql += "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "        '入力者          
            ' CNTER always starts at 0 on insert, whatever PI_AddStruct.CNTER holds; FncUpdate
            ' raises it by one on each update.
            strSql += "0 "                                     'カウンタ
            strSql += ") "

            'SQL文の発行
            If PI_CanCommit = True Then
                'トランザクションの開始
                iCan = Database.BeginTrans()
                ' If BeginTrans fails, tu stays False, so Finally does not roll back a transaction
                ' that was never opened.
                If iCan <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tu = True

            End If
            Dim iRet As Integer = 0
            ' The affected-row count in iRet is not checked; only the Com01Err result decides the
            ' outcome.
            iCan = Database.RunSql(strSql, iRet)

            ' Each failure branch sets its own code and message before leaving; the last branch
            ' keeps -255.
            If iCan = Com01Def.Com01Err.PrKeyErr Then '主キーの重複の場合はエラーを返す
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_AddStruct.SETL_YMD & "])"
                rtnCode = -100
                Exit Try
            ElseIf iCan = Com01Def.Com01Err.LockErr Then '他の端末で使用中(ロックされている)場合はエラーを返す
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_AddStruct.SETL_YMD & "])"
                rtnCode = -115
                Exit Try
            ElseIf iCan <> Com01Def.Com01Err.Ok Then  'その他のエラーの場合はエラーを返す
                PO_ErrMsg = "販売年度マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_AddStruct.SETL_YMD & "])"
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                ' rtnCode is still -255 at this point, so clearing tu is what keeps Finally from
                ' calling RollBack after a successful Commit.
                Database.Commit()
                tu = False
            End If

            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name

        Finally
            ' Rolls back on any non-zero result, including an exception caught above, but only for
            ' a transaction this call began; with PI_CanCommit False the failed statement is left
            ' to the caller.
            If rtnCode <> 0 And PI_CanCommit = True And tu = True Then
                Database.RollBack()
                tu = False
            End If
        End Try

        Return rtnCode

    End Function

    ''' <summary>販売年度マスタUPDATE関数</summary>
    ''' <param name="PI_UpdStruct">I :更新する販売年度データ</param>
    ''' <param name="PI_CanCommit">I :コミットしてよいか</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <returns>0:OK -115:他の端末で使用中 -100:他の端末更新済み -150:他の端末で削除済み -255:他エラー  </returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypHanbNdo, ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String, Optional PI_KaisyaCd As String = "") As Integer

        Dim iCan As Com01Def.Com01Err
        Dim tu As Boolean = False       'TRANした場合Trueとする
        Dim strSql As String            'SQL文
        Dim rtnCode As Integer = -255   '関数戻り値
        Dim strKaisyaCd As String       '会社コード
        ' Rows changed by the UPDATE; anything other than exactly one is treated as failure below.
        Dim iRowSize As Integer         '更新したレコード数

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '会社コードの設定
            If PI_KaisyaCd <> "" Then
                strKaisyaCd = PI_KaisyaCd
            Else
                strKaisyaCd = FK01.gstrKaiCd
            End If

            'SQL文字列の編集
            strSql = ""
            ' The SET list leaves out SETL_YMD and KAISYA_CD, which form the WHERE condition, and
            ' TRK_YMD, so the registration time is kept across updates.
            strSql = "UPDATE C02_HANB_NDO SET "
            strSql += " KISU = " & PI_UpdStruct.KISU & ", "                                    '期数            
            strSql += " FROM_YMD = '" & FncSqlStr(PI_UpdStruct.FROM_YMD) & "', "
            strSql += " TO_YMD = '" & FncSqlStr(PI_UpdStruct.TO_YMD) & "', "
            strSql += " MON_SIMYMD_1 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_1) & "', "                  '月締日１        
            strSql += " MON_SIMYMD_2 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_2) & "', "                  '月締日２        
            strSql += " MON_SIMYMD_3 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_3) & "', "                  '月締日３        
            strSql += " MON_SIMYMD_4 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_4) & "', "                  '月締日４        
            strSql += " MON_SIMYMD_5 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_5) & "', "                  '月締日５        
            strSql += " MON_SIMYMD_6 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_6) & "', "                  '月締日６        
            strSql += " MON_SIMYMD_7 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_7) & "', "                  '月締日７        
            strSql += " MON_SIMYMD_8 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_8) & "', "                  '月締日８        
            strSql += " MON_SIMYMD_9 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_9) & "', "                  '月締日９        
            strSql += " MON_SIMYMD_10 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_10) & "', "                '月締日１０      
            strSql += " MON_SIMYMD_11 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_11) & "', "                '月締日１１      
            strSql += " MON_SIMYMD_12 = '" & FncSqlStr(PI_UpdStruct.MON_SIMYMD_12) & "', "                '月締日１２      
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSql += " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "       '最終更新年月日  
            Else
                strSql += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSql += " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "                              '入力者          
            ' The counter is raised in SQL rather than taken from PI_UpdStruct.CNTER, e.g. a row
            ' read with CNTER 3 is stored with 4, so a later update that still carries 3 fails in
            ' FncLockMyRec with -100.
            strSql += " CNTER = (CNTER + 1) "                                                  'カウンタ
            strSql += "WHERE "
            strSql += " SETL_YMD = '" & FncSqlStr(PI_UpdStruct.SETL_YMD) & "' AND "                       '決算年月日
            strSql += " KAISYA_CD = '" & FncSqlStr(strKaisyaCd) & "' "                                    '会社コード

            'SQL文の発行
            If PI_CanCommit = True Then
                'トランザクションの開始
                iCan = Database.BeginTrans()
                If iCan <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tu = True

            End If

            'まずロックする
            Dim iLockRet As Integer = FncLockMyRec(strKaisyaCd, PI_UpdStruct.SETL_YMD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock runs after BeginTrans so the UPDLOCK taken in FncLockMyRec lasts until
            ' Commit or RollBack here; a PI_UpdStruct.CNTER of -1, the Initialize default, skips
            ' the counter comparison.
            If iLockRet <> 0 Then
                ' FncLockMyRec's code is passed through unchanged: -100 for a changed counter,
                ' -150 for a missing row, -255 for a lock conflict or other failure, with
                ' PO_ErrMsg already set by it.
                rtnCode = iLockRet
                Exit Try
            End If
            iCan = Database.RunSql(strSql, iRowSize)

            ' LockErr gives -115; every other failure keeps -255.
            If iCan <> Com01Def.Com01Err.Ok Then
                If iCan = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_UpdStruct.SETL_YMD & "])"
                    rtnCode = -115
                Else
                    PO_ErrMsg = "販売年度マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_UpdStruct.SETL_YMD & "])"
                End If
                Exit Try
            End If

            '更新件数チェック
            If iRowSize <> 1 Then
                ' Zero or several matching rows end here with -255, and with a rollback when this
                ' call owns the transaction.
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_UpdStruct.SETL_YMD & "])"
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                Database.Commit()
                tu = False
            End If

            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        Finally
            If rtnCode <> 0 And PI_CanCommit = True And tu = True Then
                Database.RollBack()
                tu = False
            End If
        End Try

        Return rtnCode

    End Function

    ''' <summary>販売年度マスタDELETE関数</summary>
    ''' <param name="PI_SetlYmd">I :決算年月日</param>
    ''' <param name="PI_CanCommit">I :コミットしてよいか</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <returns>0:OK -105:使用中 -115:他の端末で使用中 -255:他エラー  </returns>
    ''' <remarks>使用チェックを行ってから削除を実行する</remarks>
    Public Function FncDelete(PI_SetlYmd As String, ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String, Optional PI_KaisyaCd As String = "") As Integer

        Dim iCan As Com01Def.Com01Err
        Dim tu As Boolean = False       'TRANした場合Trueとする
        Dim strSql As String            'SQL文
        Dim rtnCode As Integer = -255   '関数戻り値
        Dim strKaisyaCd As String       '会社コード
        Dim iRowSize As Integer         '更新したレコード数
        Dim iRetCd As Integer           '関数戻り値

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            '会社コードの設定
            If PI_KaisyaCd <> "" Then
                strKaisyaCd = PI_KaisyaCd
            Else
                strKaisyaCd = FK01.gstrKaiCd
            End If

            ' The usage check runs before the transaction this call may begin, so its queries are
            ' not part of that transaction.
            iRetCd = FncDeleteCheck(strKaisyaCd, PI_SetlYmd, PO_ErrMsg)

            'エラー確認
            If iRetCd < 0 Then
                ' FncDeleteCheck returns -255 both when another table still uses this SETL_YMD and
                ' when a check query fails, so either case ends here with -255 and the check's
                ' message in PO_ErrMsg.
                Exit Try
            End If

            '使用されている場合 
            If iRetCd = 15 Then
                rtnCode = -105 '使用されています
                Exit Try
            End If

            'SQL文字列の編集
            strSql = ""
            ' The row is addressed by SETL_YMD and company code, the same pair FncUpdate and
            ' FncLockMyRec use.
            strSql = "DELETE FROM C02_HANB_NDO "
            strSql += "WHERE "
            strSql += " SETL_YMD = '" & FncSqlStr(PI_SetlYmd) & "' AND "                                  '決算年月日
            strSql += " KAISYA_CD = '" & FncSqlStr(strKaisyaCd) & "' "                                    '会社コード

            'SQL文の発行
            If PI_CanCommit = True Then
                'トランザクションの開始
                iCan = Database.BeginTrans()
                If iCan <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                tu = True
            End If

            ' iRowSize is filled but not checked, so a delete that matches no row still returns 0.
            iCan = Database.RunSql(strSql, iRowSize)

            If iCan <> Com01Def.Com01Err.Ok Then
                ' Only LockErr gets its own code, -115; other failures stay -255.
                If iCan = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    rtnCode = -115
                Else
                    PO_ErrMsg = "販売年度マスタの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & strKaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                End If
                Exit Try
            End If

            'コミット
            If PI_CanCommit = True Then
                Database.Commit()
                tu = False
            End If

            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        Finally
            ' Same rollback rule as FncInsert: only a transaction this call opened is undone.
            If rtnCode <> 0 And PI_CanCommit = True And tu = True Then
                Database.RollBack()
                tu = False
            End If
        End Try

        Return rtnCode

    End Function

    ''' <summary>自レコードのロック関数</summary>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <param name="PI_SetlYmd">I :決算年月日</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <param name="PI_OldCnter">I :CNTER(更新前にRead時のカウンタをセットすると、カウンタが更新されたかもチェックする)</param>
    ''' <returns>0:OK -100:他の端末で更新済み -150:他の端末で削除済み -255:他エラー</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_KaisyaCd As String, ByVal PI_SetlYmd As String,
                                 ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer

        Dim iCan As Com01Def.Com01Err
        Dim strSql As String                'SQL分
        Dim wrtDs As DataSet = Nothing      'データセット(データ参照先)
        Dim rtnCode As Integer = -255       '関数戻り値

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            'SQL文作製
            strSql = ""
            ' WITH (UPDLOCK) is a SQL Server table hint; the update lock it takes is held until
            ' the enclosing transaction ends, so another session cannot take the same lock on this
            ' row before the UPDATE that follows.
            strSql = "SELECT CNTER FROM C02_HANB_NDO WITH (UPDLOCK) "
            strSql += "WHERE "
            strSql += " SETL_YMD = '" & FncSqlStr(PI_SetlYmd) & "' AND "
            strSql += " KAISYA_CD = '" & FncSqlStr(PI_KaisyaCd) & "' "

            wrtDs = New DataSet

            'レコードのロック
            iCan = Database.ExecuteAdapter(strSql, wrtDs, "")

            Select Case iCan
                ' Ok means the row was read; with PI_OldCnter left at -1 only its existence is
                ' checked.
                Case (Com01Def.Com01Err.Ok)    '正常
                    '自レコードの存在およびカウンタのチェック

                    If PI_OldCnter <> -1 Then
                        ' Example: the row was read with CNTER 5 and another terminal has since
                        ' updated it to 6, so 6 <> 5 gives -100.
                        If CInt(wrtDs.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                            rtnCode = -100
                            Exit Try
                        End If
                    End If

                ' Inv means no row matched the key, which is reported as deleted by another
                ' terminal with -150.
                Case (Com01Def.Com01Err.Inv)
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    rtnCode = -150
                    Exit Try

                ' A lock conflict sets a message but not a code, so the caller receives -255.
                Case (Com01Def.Com01Err.LockErr)
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(販売年度マスタ　会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    Exit Try
            End Select

            '後処理
            wrtDs.Dispose()
            ' Each Exit Try above skips this; Finally disposes the DataSet on those paths instead.
            wrtDs = Nothing

            '正常終了
            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        Finally
            Try
                If wrtDs IsNot Nothing Then
                    wrtDs.Dispose()
                End If
            Catch ex As Exception
                '無視
            End Try
        End Try

        Return rtnCode

    End Function

    ''' <summary>使用チェック処理</summary>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <param name="PI_SetlYmd">I :決算年月日</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <returns>0:未使用  -255:使用中またはエラー</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_KaisyaCd As String, ByVal PI_SetlYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim iCan As Com01Def.Com01Err
        Dim wrtDs As DataSet = Nothing      'データセット(データ参照先)
        Dim strSql As String                'SQL分
        ' Only 0, when no checked table uses the key, or -255, when one does or a query failed, is
        ' returned.
        Dim rtnCode As Integer = -255       '関数戻り値
        Dim idx As Integer                  'インデックス
        Dim strChkTblNm As String           'チェック対象のテーブル
        Dim strChkSetlYmd As String         'チェック対象の決算年月日カラム

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            strChkTblNm = ""
            ' All twelve queries use the column name SETL_YMD together with KAISYA_CD.
            strChkSetlYmd = "SETL_YMD"
            ' idx covers twelve cases, each choosing one table name; checking another table means
            ' widening the range and adding a Case.
            For idx = 0 To 11
                Select Case idx
                    Case 0      '受注ヘッダー
                        strChkTblNm = "D06_JYU_HD"
                    Case 1      '売上ヘッダー
                        strChkTblNm = "D11_URI_HD"
                    Case 2      '発注ヘッダー
                        strChkTblNm = "D21_HTU_HD"
                    Case 3      '仕入ヘッダー
                        strChkTblNm = "D31_SIR_HD"
                    Case 4      '入出ヘッダー
                        strChkTblNm = "D41_NYUSYU_HD"
                    Case 5      '入金ヘッダー
                        strChkTblNm = "D71_NYUKN_HD"
                    Case 6      '出荷ヘッダー
                        strChkTblNm = "D81_SHA_HD"
                    Case 7      '得意先予算
                        strChkTblNm = "M91_TOKSK_YOSAN"
                    Case 8      '担当者予算
                        strChkTblNm = "M93_TANTO_YOSAN"
                    Case 9      '品名予算
                        strChkTblNm = "M95_HIN_YOSAN"
                    Case 10      '売上入金
                        strChkTblNm = "R11_URINYUKN"
                    Case 11     '仕入仕入
                        strChkTblNm = "R21_SIRSHA"
                End Select

                strSql = ""
                ' For idx 1 with "X" and "A1" the query is SELECT SETL_YMD FROM D11_URI_HD WHERE
                ' SETL_YMD = 'X' AND KAISYA_CD = 'A1'.
                strSql = "SELECT " & strChkSetlYmd & " FROM " & strChkTblNm & " WHERE " & strChkSetlYmd & " = '" & FncSqlStr(PI_SetlYmd) & "' "
                strSql += "AND KAISYA_CD = '" & FncSqlStr(PI_KaisyaCd) & "' "

                wrtDs = New DataSet

                iCan = Database.ExecuteAdapter(strSql, wrtDs, "")

                'ｴﾗｰﾁｪｯｸ
                If iCan = Com01Def.Com01Err.Ok Then
                    ' Ok means at least one row matched, so the year is in use; the loop stops at
                    ' the first such table and the remaining tables are not queried.
                    PO_ErrMsg = "この販売年度は使用されているため削除できません" _
                                & "(会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    Exit Try

                ElseIf iCan <> Com01Def.Com01Err.Inv Then
                    ' Any result other than Ok or Inv is a query failure and also ends the loop
                    ' with -255.
                    PO_ErrMsg = "使用チェックに失敗しました。" _
                                & "(会社コード[" & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                    Exit Try

                End If
                '後処理
                wrtDs.Dispose()
            Next idx

            ' Reached only when every one of the twelve queries returned Inv.
            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        End Try

        Return rtnCode

    End Function

    ''' <summary>他マスタの削除(採番管理マスタ子)</summary>
    ''' <param name="PI_KaisyaCd">I :会社コード</param>
    ''' <param name="PI_SetlYmd">I :決算年月日</param>
    ''' <param name="PO_ErrMsg">O :エラーメッセージ</param>
    ''' <returns>0:OK  -255:その他エラー</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteOtherMst(ByRef PI_KaisyaCd As String, ByRef PI_SetlYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim strSelSql As String             'SQL文
        Dim strTargetTable As String        '操作対象のテーブル名
        Dim rtnCode As Integer = -255       '関数戻り値

        Try

            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' Rows in C04_SAIBANKO with the same SETL_YMD and company code are removed; no
            ' transaction is begun here, so the statement runs in whatever transaction state
            ' Database already has.
            strTargetTable = "C04_SAIBANKO"
            'まず採番管理マスタ子
            'SQL文字列の編集
            strSelSql = ""
            strSelSql = "DELETE FROM " & strTargetTable & " WHERE "
            strSelSql = strSelSql & " SETL_YMD = '" & FncSqlStr(PI_SetlYmd) & "' AND "                       '決算年月日
            strSelSql = strSelSql & " KAISYA_CD = '" & FncSqlStr(PI_KaisyaCd) & "' "               '会社コード

            ' This RunSql call takes no row count and only a negative result counts as failure, so
            ' removing zero rows still returns 0.
            If Database.RunSql(strSelSql) < 0 Then
                PO_ErrMsg = "採番管理マスタ子からの削除に失敗しました(会社コード[" _
                                 & PI_KaisyaCd & "]、決算年月日[" & PI_SetlYmd & "])"
                Exit Try
            End If

            '金種マスタは無し

            rtnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & sf.GetMethod().Name
        End Try

        Return rtnCode

    End Function

    '**** 販売年度マスター構造体（黒【データ】はADHocSV側準拠）*****************
    Public Structure gtypHanbNdo
        ''' <summary>
        ''' With the company code, SETL_YMD identifies a row in every WHERE clause here and is
        ''' always written as a quoted string.
        ''' </summary>
        Dim SETL_YMD As String          '決算年月日      
        ''' <summary>
        ''' Sort key of the read queries; written to SQL without quotes.
        ''' </summary>
        Dim KISU As Integer             '期数            
        Dim FROM_YMD As String          '開始日          
        Dim TO_YMD As String            '終了日          
        Dim MON_SIMYMD_1 As String      '月締日１        
        Dim MON_SIMYMD_2 As String      '月締日２        
        Dim MON_SIMYMD_3 As String      '月締日３        
        Dim MON_SIMYMD_4 As String      '月締日４        
        Dim MON_SIMYMD_5 As String      '月締日５        
        Dim MON_SIMYMD_6 As String      '月締日６        
        Dim MON_SIMYMD_7 As String      '月締日７        
        Dim MON_SIMYMD_8 As String      '月締日８        
        Dim MON_SIMYMD_9 As String      '月締日９        
        Dim MON_SIMYMD_10 As String     '月締日１０      
        Dim MON_SIMYMD_11 As String     '月締日１１      
        Dim MON_SIMYMD_12 As String     '月締日１２      
        ''' <summary>
        ''' SetToStruct fills this and MNT_YMD as yyyy/MM/dd HH:mm:ss text; an empty value on insert
        ''' means the server time is written instead.
        ''' </summary>
        Dim TRK_YMD As String           '登録年月日日時
        Dim MNT_YMD As String           '最終更新年月日  
        Dim INPMAN As String            '入力者          
        Dim CNTER As Integer            'カウンタ
        'その他ADHOCとしては不要
        Dim KousinSiji As MstDef.defKousin    '更新指示

        ''' <summary>
        ''' Resets every field; SetToStruct calls it before copying each row and GetOneHanbNdo
        ''' before its query, so missing data shows these defaults.
        ''' </summary>
        Public Sub Initialize()

            SETL_YMD = ""
            KISU = 1
            FROM_YMD = ""
            TO_YMD = ""
            MON_SIMYMD_1 = ""
            MON_SIMYMD_2 = ""
            MON_SIMYMD_3 = ""
            MON_SIMYMD_4 = ""
            MON_SIMYMD_5 = ""
            MON_SIMYMD_6 = ""
            MON_SIMYMD_7 = ""
            MON_SIMYMD_8 = ""
            MON_SIMYMD_9 = ""
            MON_SIMYMD_10 = ""
            MON_SIMYMD_11 = ""
            MON_SIMYMD_12 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 marks an unknown counter, which makes FncLockMyRec skip its comparison when
            ' FncUpdate passes this value.
            CNTER = -1
            ' KousinSiji is never read from or written to the table by this class, so it keeps
            ' this value unless a caller sets it.
            KousinSiji = MstDef.defKousin.Skip


        End Sub

    End Structure

End Class
