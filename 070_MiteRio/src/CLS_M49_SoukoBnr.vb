''' <summary>
''' Reads and maintains warehouse-classification rows in M49_SOUKO_BNR, always limited to the
''' company code in FK01.gstrKaiCd, through the Com01 object given to the constructor. The read
''' methods share one SELECT built by FncMakeSqlRead and copy rows into MstDef.gtypBnr through
''' SetToStruct. The write methods open, commit and roll back their own transaction only when
''' PI_CanCommit is True. Before writing, update and delete call FncLockMyRec to take an UPDLOCK on
''' the row, and update also compares CNTER with the value the caller read. Delete first runs
''' FncDeleteCheck, which refuses codes still used in M50_SOUKO. Public methods other than the
''' constructor return integer status codes, where 0 is success and -255 is the default failure, and
''' put their text into PO_ErrMsg.
''' </summary>
Public Class CLS_M49_SoukoBnr

    Private Const C_CLASS_NAME As String = "CLS_M49_SoukoBnr"    'クラス名
    ''' <summary>
    ''' Set once by the constructor and used for every query, row change and transaction call in
    ''' this class.
    ''' </summary>
    Public m_Com01 As Com01


    ''' <summary>
    ''' Nothing is refused here with an exception, so the other methods call m_Com01 without
    ''' checking it themselves.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New()
        If PI_Com01 Is Nothing = True Then
            Throw New System.Exception("CLS_M49_SoukoBnr初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub


    ''' <summary>
    ''' 倉庫分類データを構造体にセット
    ''' </summary>
    ''' <param name="PO_DataList">(OUT)対象構造体</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=>成功,0以外=>失敗(-255:その他のエラー,15:該当データなし)</returns>
    ''' <remarks></remarks>
    Public Function GetSoukoBnr(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        ' Fills the caller's list with the company's rows in code order and returns 0. Returns 15
        ' when the query finds nothing, and -255 with a message when the list is Nothing, the read
        ' fails or an exception occurs.
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String

        'リードテーブル

        Dim wRs As System.Data.DataSet = Nothing

        ' One variable serves every row. SetToStruct calls Initialize on it before each copy, so
        ' each row starts from the struct's initial state.
        Dim wData As New MstDef.gtypBnr
        ' Starting at -255 means any Exit Try that sets no code of its own reports a general
        ' failure.
        Dim wReturn As Integer = -255   '返り値


        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "倉庫分類データを設定するリストがNothingです"
                Exit Try
            End If

            ' Clear runs before the read, so a failed or empty read leaves the list empty rather
            ' than holding earlier results.
            PO_DataList.Clear()

            wSql = ""

            wSql = FncMakeSqlRead("")
            wRs = New Data.DataSet


            ' A negative result counts as a read failure and Com01Err.Inv as no rows. Any other
            ' result goes on to the copy loop.
            wErr = m_Com01.ExecuteAdapter(wSql, wRs, "")

            If wErr < 0 Then
                PO_ErrMsg = "倉庫分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If wErr = Com01Def.Com01Err.Inv Then
                wReturn = 15
                ' Disposed and set to Nothing here so that the Finally block does not dispose the
                ' same DataSet a second time.
                wRs.Dispose()
                wRs = Nothing
                Exit Try
            End If


            For wIdx As Integer = 0 To wRs.Tables(0).Rows.Count - 1
                SetToStruct(wRs.Tables(0).Rows(wIdx), wData)
                PO_DataList.Add(wData)
            Next
            wRs.Dispose()
            wRs = Nothing

            If wErr = Com01Def.Com01Err.Inv Then
                wReturn = 15
                Exit Try
            End If
            wReturn = 0


        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message gives the exception text
            ' followed by this class's type name and the method name.
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name
        Finally
            ' The Finally block disposes only when an early exit or an exception left wRs set. A
            ' failure inside Dispose is swallowed, so it cannot replace the return code or the
            ' message.
            Try
                If wRs Is Nothing = False Then
                    wRs.Dispose()

                End If
            Catch ex As Exception

            End Try
        End Try


        Return wReturn

    End Function

    ''' <summary>
    ''' ユーザDataRow=>Struct へデータをコピー
    ''' </summary>
    ''' <param name="PI_DataRow">(IN)データセット</param>
    ''' <param name="PO_Struct">(OUT)構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' Resetting first gives every copied row the same starting state, whatever the struct held
        ' before.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.CD = .Item("SOUKO_BNR_CD")
            PO_Struct.NM = .Item("SOUKO_BNR_NM")
            ' Invariant format info keeps the separators as "/" and ":" on any machine culture.
            ' The text is a four-digit year, two-digit month and day, then a 24-hour time with
            ' seconds. A NULL date column makes CDate throw, and the caller's Catch turns that
            ' into PO_ErrMsg.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' INPMAN_RM comes from IsNull in the SELECT, so it is an empty string whenever the
            ' join finds no person row.
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub

    ''' <summary>
    ''' 倉庫分類データを構造体にセット(DataSet)
    ''' </summary>
    ''' <param name="PO_Ds">(OUT)対象データセット</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=>成功,0以外=>失敗(-255:その他のエラー,15:該当データなし)</returns>
    ''' <remarks></remarks>
    Public Function GetSoukoBnr(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Works like the list version, but fills the caller's DataSet under the table name
        ' PI_TableNm. The DataSet belongs to the caller, so it is neither cleared nor disposed
        ' here. The return codes are the same: 0, 15 or -255.
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim wReturn As Integer = -255   '返り値

        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "倉庫分類データを設定するDataSetがNothingです"
                Exit Try
            End If

            wSql = ""

            wSql = FncMakeSqlRead("")

            wErr = m_Com01.ExecuteAdapter(wSql, PO_Ds, PI_TableNm)

            If wErr < 0 Then
                PO_ErrMsg = "倉庫分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If wErr = Com01Def.Com01Err.Inv Then
                wReturn = 15
                Exit Try
            End If
            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 読み込みSELECT文作成
    ''' </summary>
    ''' <param name="PI_Cd">(IN)取得する検索キー</param>
    ''' <returns>SQL</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        ' Builds the SELECT shared by both GetSoukoBnr versions and GetOneSoukoBnr. An empty PI_Cd
        ' returns every row of the company, and any other value adds an exact match on the code.
        Dim wSql As String

        wSql = ""

        wSql = "SELECT "
        wSql &= " SOB.SOUKO_BNR_CD, "
        wSql &= " SOB.SOUKO_BNR_NM, "
        wSql &= " SOB.TRK_YMD, "
        wSql &= " SOB.MNT_YMD, "
        wSql &= " SOB.INPMAN, "
        wSql &= " SOB.CNTER, "
        wSql &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        wSql &= "FROM "
        wSql &= " M49_SOUKO_BNR AS SOB "
        ' The LEFT JOIN keeps classification rows whose INPMAN has no M29_TANTO row for the same
        ' company. Such rows get the empty INPMAN_RM from IsNull.
        wSql &= "LEFT JOIN M29_TANTO AS TNT ON "
        wSql &= " TNT.TAN_CD = SOB.INPMAN AND "
        wSql &= " TNT.KAISYA_CD = SOB.KAISYA_CD "
        wSql &= "WHERE "
        ' The company condition is always appended after this, so the trailing AND never ends the
        ' WHERE clause. For example, PI_Cd O'K gives SOB.SOUKO_BNR_CD = 'O''K' AND SOB.KAISYA_CD =
        ' '...'.
        If PI_Cd <> "" Then
            wSql &= " SOB.SOUKO_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If
        wSql &= " SOB.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        wSql &= "ORDER BY SOB.SOUKO_BNR_CD ASC "

        Return wSql

    End Function

    ''' <summary>
    ''' 対象キーをもつデータセット構造体にセット(単体取得)
    ''' </summary>
    ''' <param name="PI_Cd">(IN)対象キー</param>
    ''' <param name="PO_Data">(OUT)対象構造体</param>
    ''' <returns>0=>成功,0以外=>失敗(-255:その他のエラー,15:該当データなし)</returns>
    ''' <remarks></remarks>
    Public Function GetOneSoukoBnr(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer

        ' Reads one code and returns 0 after copying its row into PO_Data. Returns 15 when no row
        ' matches, and -255 with a message on failure.
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String

        '戻り値 
        '0          成功
        '-255       失敗
        '15         該当データなし

        'リードテーブル
        Dim wRs As System.Data.DataSet = Nothing

        Dim wReturn As Integer = -255   '返り値


        Try

            PO_ErrMsg = ""

            ' PO_Data is reset before the query, so it is already in its initial state when
            ' nothing is found or the read fails.
            PO_Data.Initialize()

            wSql = ""

            wSql = FncMakeSqlRead(PI_Cd)
            wRs = New Data.DataSet
            wErr = m_Com01.ExecuteAdapter(wSql, wRs, "")

            If wErr < 0 Then
                PO_ErrMsg = "倉庫分類マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If wErr = Com01Def.Com01Err.Inv Then
                wReturn = 15
                wRs.Dispose()
                wRs = Nothing
                Exit Try
            End If

            ' Only the first row is copied. Because of the ORDER BY, this is the lowest code if
            ' more than one row matched.
            SetToStruct(wRs.Tables(0).Rows(0), PO_Data)

            wRs.Dispose()
            wRs = Nothing

            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name
        Finally
            Try
                If wRs Is Nothing = False Then
                    wRs.Dispose()

                End If
            Catch ex As Exception

            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' データ追加
    ''' </summary>
    ''' <param name="PI_AddStruct">(IN/OUT)追加対象構造体</param>
    ''' <param name="PI_CanCommit">(IN)True:APでトランザクション管理</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>-100:主キーエラー,-115:他の端末により処理中,その他(0以外):エラー(-255:その他のエラー)</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Inserts one row. With PI_CanCommit True, this method owns the transaction. With False,
        ' committing or rolling back is left to the caller.
        Dim wErr As Com01Def.Com01Err
        ' True only while a transaction begun by this method is open. The Finally block checks it
        ' together with wReturn to decide whether to roll back.
        Dim wTrance As Boolean = False
        Dim wSql As String
        Dim wReturn As Integer = -255   '返り値


        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                wErr = m_Com01.BeginTrans()
                If wErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wTrance = True
            End If


            wSql = ""
            wSql = "INSERT INTO M49_SOUKO_BNR ("
            wSql &= " KAISYA_CD, "
            wSql &= " SOUKO_BNR_CD, "
            wSql &= " SOUKO_BNR_NM, "
            wSql &= " TRK_YMD, "
            wSql &= " MNT_YMD, "
            wSql &= " INPMAN, "
            wSql &= " CNTER "
            wSql &= ") VALUES ("
            wSql &= "'" & FK01.gstrKaiCd & "', "
            wSql &= "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "
            wSql &= "'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "
            ' When TRK_YMD or MNT_YMD is empty, the value from FK01.gcnnMain.GetSvrTime(False) is
            ' stored instead.
            If PI_AddStruct.TRK_YMD <> "" Then
                wSql &= "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                wSql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                wSql &= "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                wSql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            wSql &= "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' A new row starts with CNTER 0. FncUpdate raises it by one on each update, and
            ' FncLockMyRec compares it against the caller's value.
            wSql &= "0 "
            wSql &= ") "


            wErr = m_Com01.RunSql(wSql)

            ' Result mapping: a duplicate primary key gives -100, a lock conflict gives -115, and
            ' any other non-Ok result gives -255. Each message includes the code.
            If wErr = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため、登録できませんでした。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_AddStruct.CD & "])"
                wReturn = -100
                Exit Try

            ElseIf wErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_AddStruct.CD & "])"
                wReturn = -115
                Exit Try

            ElseIf wErr <> Com01Def.Com01Err.Ok Then

                PO_ErrMsg = "倉庫分類マスタの追加に失敗しました。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_AddStruct.CD & "])"
                Exit Try

            End If

            If PI_CanCommit = True Then
                ' wTrance is cleared after Commit so that the Finally block cannot roll back a
                ' committed transaction.
                m_Com01.Commit()
                wTrance = False
            End If

            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name

        Finally

            'トランザクションの処理
            If wReturn <> 0 And PI_CanCommit = True And wTrance = True Then
                ' Runs only after a failure while this method's transaction is open. An exception
                ' counts too, because wReturn then stays at -255.
                m_Com01.RollBack()
                wTrance = False
            End If

        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' データ更新
    ''' </summary>
    ''' <param name="PI_UpdStruct">(IN/OUT)更新対象構造体</param>
    ''' <param name="PI_CanCommit">(IN)True:APでトランザクション管理</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>-115:他の端末により処理中,その他(0以外):エラー(-255:その他のエラー)</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Updates the name, MNT_YMD and INPMAN of one row and raises CNTER by one. TRK_YMD and
        ' KAISYA_CD are never touched.
        Dim wUpdCnt As Integer
        Dim wErr As Com01Def.Com01Err
        Dim wTrance As Boolean = False
        Dim wSql As String
        Dim wRet As Integer
        Dim wReturn As Integer = -255   '返り値

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                wErr = m_Com01.BeginTrans()
                If wErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wTrance = True
            End If

            'ロックのためCNTERチェック
            wRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)

            ' FncLockMyRec's code is passed straight back: -100 changed elsewhere, -115 locked,
            ' -150 deleted, -255 other. Its message is already in PO_ErrMsg.
            If wRet <> 0 Then
                wReturn = wRet
                Exit Try
            End If

            wSql = ""
            wSql = "UPDATE M49_SOUKO_BNR SET "
            wSql &= " SOUKO_BNR_NM = '" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                wSql &= " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                wSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            wSql &= " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' The increment is what lets other terminals detect this change. Say the caller read
            ' CNTER 3: the lock check passes only while the row still holds 3, and this update
            ' stores 4. Another terminal that still holds 3 then gets -100.
            wSql &= " CNTER = (CNTER + 1) "
            wSql &= "WHERE "
            wSql &= " SOUKO_BNR_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "
            wSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            wErr = m_Com01.RunSql(wSql, wUpdCnt)

            If wErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_UpdStruct.CD & "])"
                wReturn = -115
                Exit Try

            ElseIf wErr <> Com01Def.Com01Err.Ok Then

                PO_ErrMsg = "倉庫分類マスタの更新に失敗しました。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_UpdStruct.CD & "])"
                Exit Try

            Else

                ' Any affected-row count other than exactly one is a -255 failure. When this
                ' method owns the transaction, it is then rolled back.
                If wUpdCnt <> 1 Then
                    PO_ErrMsg = "更新データがありませんでした。"
                    PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_UpdStruct.CD & "])"
                    Exit Try
                End If

            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                wTrance = False
            End If

            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name

        Finally

            'トランザクションの処理
            If wReturn <> 0 And PI_CanCommit = True And wTrance = True Then
                m_Com01.RollBack()
                wTrance = False
            End If

        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' データ削除
    ''' </summary>
    ''' <param name="PI_Cd">(IN)削除するデータのコード</param>
    ''' <param name="PI_CanCommit">(IN)True:APでトランザクション管理</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>-105:データが使用されている,-115:他の端末により処理中,その他(0以外):エラー(-255:その他のエラー)</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Deletes one code, but only after FncDeleteCheck finds no use of it. A code still in use
        ' returns -105.
        Dim wErr As Com01Def.Com01Err
        Dim wTrance As Boolean = False
        Dim wSql As String
        Dim wRet As Integer
        Dim wReturn As Integer = -255   '返り値


        Try
            PO_ErrMsg = ""

            ' The usage check runs before any transaction is begun here, so its SELECTs are
            ' outside it. A negative result keeps -255 with the check's own message, and 15
            ' becomes -105.
            wRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)

            If wRet < 0 Then
                Exit Try
            End If

            If wRet = 15 Then
                wReturn = -105
                Exit Try
            End If

            If PI_CanCommit = True Then
                wErr = m_Com01.BeginTrans()
                If wErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wTrance = True
            End If

            'ロックのためCNTERチェック
            wRet = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' Passing -1 skips the CNTER comparison, so the call only takes the lock and confirms
            ' the row still exists. A row that is already gone gives -150.
            If wRet <> 0 Then
                wReturn = wRet
                Exit Try
            End If

            wSql = ""
            wSql = "DELETE FROM M49_SOUKO_BNR "
            wSql &= "WHERE "
            wSql &= " SOUKO_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            wSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "


            ' Unlike FncUpdate, the affected-row count is not read here. An Ok result goes
            ' straight on to commit and return 0.
            wErr = m_Com01.RunSql(wSql)

            If wErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                wReturn = -115
                Exit Try

            ElseIf wErr <> Com01Def.Com01Err.Ok Then

                PO_ErrMsg = "倉庫分類マスタの更新に失敗しました。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                Exit Try

            End If

            If PI_CanCommit = True Then
                m_Com01.Commit()
                wTrance = False
            End If

            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name

        Finally

            'トランザクションの処理
            If wReturn <> 0 And PI_CanCommit = True And wTrance = True Then
                m_Com01.RollBack()
                wTrance = False
            End If

        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 他の端末によるロック確認 & 残レコードロック
    ''' </summary>
    ''' <param name="PI_Cd">(IN)COND1</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <param name="PI_OldCnter">(IN)比較対象CNTER(追加時は-1:なし)</param>
    ''' <returns>-100:他の端末により更新済,-150:他の端末により削除済,その他(0以外):エラー</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Reads CNTER with UPDLOCK. In SQL Server, that lock lasts until the surrounding
        ' transaction ends, so it holds the row until commit or rollback. Returns 0 when the row
        ' exists and, unless PI_OldCnter is -1, its CNTER equals PI_OldCnter.
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim wRs As System.Data.DataSet = Nothing
        Dim wReturn As Integer = -255   '返り値

        Try

            PO_ErrMsg = ""

            wSql = ""
            wSql = "SELECT CNTER FROM M49_SOUKO_BNR WITH (UPDLOCK) "
            wSql &= "WHERE "
            wSql &= " SOUKO_BNR_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            wSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            wRs = New Data.DataSet
            wErr = m_Com01.ExecuteAdapter(wSql, wRs, "")

            ' A lock conflict returns -115 and any other read failure -255, with a message.
            If wErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                wReturn = -115
                Exit Try

            ElseIf wErr = Com01Def.Com01Err.Ok Then

                ' -1 means "do not compare". For example, PI_OldCnter 5 against a stored CNTER of
                ' 6 returns -100.
                If PI_OldCnter <> -1 Then
                    If CInt(wRs.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末から更新処理が行われています。"
                        PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                        wReturn = -100
                        Exit Try
                    End If
                End If

            ElseIf wErr = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末により削除されています。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                wReturn = -150
                Exit Try

            Else
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg &= "(倉庫分類マスタ　倉庫分類コード[" & PI_Cd & "])"
                Exit Try
            End If

            ' On success the DataSet is disposed and cleared here, so the Finally block has
            ' nothing left to dispose.
            wRs.Dispose()
            wRs = Nothing
            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name
        Finally
            Try
                If wRs Is Nothing = False Then
                    wRs.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 削除時存在チェック
    ''' </summary>
    ''' <param name="PI_DelCd">(IN)COND1</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:データなし(削除可能),その他(0以外):データあり(削除不可)またはエラー</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when no referencing row is found. Returns 15 with a message when one is found,
        ' and -255 when a check query fails or throws.
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim wRs As Data.DataSet = Nothing
        Dim wTblSt As Integer
        Dim wTblNm As String
        Dim wTblPnm As String
        Dim wCondNm As String
        Dim wReturn As Integer = -255   '返り値

        Try

            PO_ErrMsg = ""

            wTblNm = ""
            wTblPnm = ""
            ' The same column name is used both as the selected column and as the filter in each
            ' referencing table.
            wCondNm = "SOUKO_BNR_CD"
            wTblSt = 0

            Do
                ' The table to check is chosen from wTblSt on each pass. Case Is > 1 leaves the
                ' loop, so the limit of 20 in Loop While never takes effect.
                Select Case wTblSt
                    Case 0
                        wTblNm = "M50_SOUKO"
                        wTblPnm = "倉庫マスタ"
                    Case Is > 1
                        Exit Do
                End Select

                wSql = ""
                ' Only the key column is selected. Whether a row exists is judged from
                ' ExecuteAdapter's result code, not from a row count.
                wSql = "SELECT " & wCondNm & " FROM " & wTblNm & " WHERE " & wCondNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                wSql &= " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "


                wRs = New Data.DataSet
                wErr = m_Com01.ExecuteAdapter(wSql, wRs, "")

                ' Ok means a row still references the code, so the delete is refused and wReturn
                ' becomes 15. Inv means no row, and the next pass runs.
                If wErr = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この倉庫分類は" & wTblPnm & "で使用されているため削除できません" & "(倉庫分類コード[" & PI_DelCd & "])"
                    wReturn = 15
                    Exit Try

                ElseIf wErr <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = wTblPnm & "での使用チェックに失敗しました" & "(倉庫分類コード[" & PI_DelCd & "])"
                    Exit Try
                End If

                wRs.Dispose()

                ' The counter moves on only after a pass in which the table showed no use of the
                ' code.
                wTblSt = wTblSt + 1
            Loop While wTblSt <= 20

            wReturn = 0

        Catch ex As Exception
            Dim st As New StackTrace()         'スタートフレーム
            Dim wErrBase As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & wErrBase.GetMethod().ReflectedType.ToString & vbCrLf & wErrBase.GetMethod().Name
        End Try

        Return wReturn

    End Function


End Class
