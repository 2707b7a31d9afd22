''' <summary>
''' Reads and writes the unit master table M21_TANI for the company code held in FK01.gstrKaiCd,
''' running every query and transaction call through the Com01 object given to the constructor. All
''' reads use one SELECT builder that joins the staff table for the inputter's name; rows are copied
''' into MstDef.gtypBnr values or left in a caller's DataSet. Inserts, updates and deletes either
''' begin, commit and roll back their own transaction or, when PI_CanCommit is False, run inside one
''' the caller has begun. Update and delete first take an update lock on the row through
''' FncLockMyRec, and update also compares the row's CNTER counter with the value read earlier, so a
''' change made elsewhere in between is refused. Each public function returns 0 on success, 15 from
''' a read that finds no rows, and another nonzero code on failure with a message in PO_ErrMsg.
''' </summary>
Public Class CLS_M21_Tani
    Private Const C_CLASS_NAME As String = "CLS_M21_Tani"
    ''' <summary>
    ''' Set once by the constructor; every query, command, transaction begin, commit and rollback in
    ''' this class goes through it.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">[in]共通クラスオブジェクト</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Rejecting Nothing here lets the other methods call m_Com01 without checking it; a
        ' constructor cannot return a status code, so it throws instead.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M21_Tani初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' 単位マスタのデータを読み込み
    ''' </summary>
    ''' <param name="PO_DataList">[out]単位マスタのデータリスト</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetTani(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim typ As New MstDef.gtypBnr

        ' -255 is the default failure code: every Exit Function before the success assignment, and
        ' the Catch path, leave it as the result unless a branch sets another code.
        GetTani = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing list is refused with -255 rather than created, because the caller's list
            ' is what receives the rows.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "単位データを設定するリストがNothingです"
                Exit Function
            End If

            ' Clearing first means the list holds only this read's rows, and after a failed or
            ' empty read it is empty rather than holding older rows.
            PO_DataList.Clear()

            '----------------------------------------------
            strSQL = ""
            ' An empty code makes FncMakeSqlRead leave out the TANI_CD filter, so every unit of
            ' the current company is read, ordered by TANI_CD.
            strSQL = FncMakeSqlRead("")
            '----------------------------------------------
            ds = New DataSet

            '読込み実行
            RtnStatus = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' Negative statuses are read failures; the no-row status is tested only after this
            ' exit and is handled separately below.
            If RtnStatus < 0 Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '------------------------------
            '   読込みデータ設定
            '   該当レコードなしの場合は処理終了
            '------------------------------
            If RtnStatus = Com01Def.Com01Err.Inv Then
                ' 15 means the query ran but found no rows; PO_ErrMsg stays empty and so does the
                ' list. ds is set to Nothing after disposing so the Finally block does not dispose
                ' it again.
                GetTani = 15
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If

            ' The same typ variable is refilled by SetToStruct for each row before it is added;
            ' SetToStruct calls Initialize first, so no field carries over from the previous row.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                SetToStruct(ds.Tables(0).Rows(i), typ)
                PO_DataList.Add(typ)
            Next

            ds.Dispose()
            ds = Nothing

            GetTani = 0     '正常終了
        Catch Exp As Exception
            ' GetFrame(0) of a trace built here is this method's own frame, so the message ends
            ' with this class name and the method name, and the result stays -255.
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            ' The inner Try keeps a failure while disposing from replacing the result or message
            ' already set; ds is non-Nothing here only when an early exit or exception skipped the
            ' normal disposal.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 単位データをストラクチャーに設定
    ''' </summary>
    ''' <param name="PI_DataRow">[in]元データ</param>
    ''' <param name="PO_Struct">[out]設定先構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)
        ' Resetting first means any struct field not filled from the row keeps its initialized
        ' value rather than one from an earlier row.
        PO_Struct.Initialize()

        With PI_DataRow
            ' CStr, CDate and CInt throw on DBNull, so each column read here must hold a value;
            ' INPMAN_RM is guarded by IsNull in FncMakeSqlRead, the others are read as they come.
            PO_Struct.CD = CStr(.Item("TANI_CD"))

            PO_Struct.NM = CStr(.Item("TANI_NM"))
            ' Dates become text in the fixed format yyyy/MM/dd HH:mm:ss with invariant culture, so
            ' the string is the same under any regional settings; a time of 2:05:09 PM gives
            ' 14:05:09. FncInsert and FncUpdate send such non-empty strings back as literals.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo())
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo())

            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM"))

            ' CNTER is the row's update counter; keeping it lets FncUpdate pass it to FncLockMyRec
            ' to detect a change made since this read.
            PO_Struct.CNTER = CInt(.Item("CNTER"))

        End With
    End Sub

    ''' <summary>
    ''' 単位マスタのデータを読み込み
    ''' </summary>
    ''' <param name="PO_Ds">[out]単位マスタのデータセット</param>
    ''' <param name="PI_TableNm">[in]作成するテーブルの名前</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetTani(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim strSQL As String

        ' Stays -255 for a Nothing DataSet, a failed read or an exception.
        GetTani = -255

        Try
            PO_ErrMsg = ""

            ' The DataSet belongs to the caller: it must exist beforehand and is neither created
            ' nor disposed here.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "単位データを設定するDataSetがNothingです"
                Exit Function
            End If

            '----------------------------------------------
            strSQL = ""
            ' Same SELECT as the list overload, but the rows stay in the caller's DataSet under
            ' the table name PI_TableNm instead of being copied into structs.
            strSQL = FncMakeSqlRead("")
            '----------------------------------------------

            '読込み実行
            RtnStatus = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If RtnStatus < 0 Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '------------------------------
            '   該当レコードなしの場合は処理終了
            '------------------------------
            If RtnStatus = Com01Def.Com01Err.Inv Then
                ' On no rows the DataSet is left as ExecuteAdapter filled it, and the caller gets
                ' 15 with an empty message.
                GetTani = 15    '該当データなし
                Exit Function
            End If

            GetTani = 0     '正常終了
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' SQL文字列用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[in]元の文字列</param>
    ''' <returns>エスケープした文字列</returns>
    ''' <remarks></remarks>
    Private Function SqlQuote(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the concatenated SQL still gets a quoted literal, ''
        ' for a missing value.
        If PI_Value Is Nothing Then
            Return ""
        End If

        ' Doubling each single quote keeps the value inside its SQL literal: it's becomes it''s,
        ' which the server reads back as it's.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 単位マスタ読込用SQL文作成
    ''' </summary>
    ''' <param name="PI_Cd">[in]取得するコード</param>
    ''' <returns>生成したSQL文</returns>
    ''' <remarks></remarks>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String
        Dim SqlTxt As String = ""

        SqlTxt = ""

        ' The selected column names must match the names SetToStruct reads, since rows are copied
        ' by column name.
        SqlTxt = "SELECT "
        SqlTxt = SqlTxt & " TAI.TANI_CD, "
        SqlTxt = SqlTxt & " TAI.TANI_NM, "
        SqlTxt = SqlTxt & " TAI.TRK_YMD, "
        SqlTxt = SqlTxt & " TAI.MNT_YMD, "
        SqlTxt = SqlTxt & " TAI.INPMAN, "
        SqlTxt = SqlTxt & " TAI.CNTER, "
        ' The LEFT JOIN keeps units whose INPMAN has no matching staff row; IsNull turns the
        ' missing name into an empty string so SetToStruct's CStr never meets DBNull here.
        SqlTxt = SqlTxt & " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        SqlTxt = SqlTxt & "FROM "
        SqlTxt = SqlTxt & " M21_TANI AS TAI "
        ' Staff are matched on both staff code and company code, so only a staff row of the unit's
        ' own company supplies the name.
        SqlTxt = SqlTxt & "LEFT JOIN M29_TANTO AS TNT ON "
        SqlTxt = SqlTxt & " TNT.TAN_CD = TAI.INPMAN AND "
        SqlTxt = SqlTxt & " TNT.KAISYA_CD = TAI.KAISYA_CD "

        SqlTxt = SqlTxt & "WHERE "
        ' With a code, the WHERE clause gains a TANI_CD test ending in AND, which the company test
        ' completes: code KG gives WHERE TAI.TANI_CD = 'KG' AND TAI.KAISYA_CD = '...'. Without a
        ' code only the company test remains.
        If PI_Cd <> "" Then
            SqlTxt = SqlTxt & " TAI.TANI_CD = '" & SqlQuote(PI_Cd) & "' AND "
        End If
        SqlTxt = SqlTxt & " TAI.KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' "

        ' The ordering fixes which row GetOneTani takes when several match, as when it is given an
        ' empty code.
        SqlTxt = SqlTxt & "ORDER BY TAI.TANI_CD ASC "

        '生成したSQL文を返す
        Return SqlTxt

    End Function

    ''' <summary>
    ''' 単位データ読込処理
    ''' </summary>
    ''' <param name="PI_Cd">[in]取得するコード</param>
    ''' <param name="PO_Data">[out]読み込んだデータ</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetOneTani(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        GetOneTani = -255

        Try
            PO_ErrMsg = ""

            ' The output is reset before anything else, so on 15, -255 or an exception after this
            ' point the caller gets an initialized struct rather than its previous contents.
            PO_Data.Initialize()

            '----------------------------------------------
            strSQL = ""
            ' Unlike GetTani, the code is passed on so the query is filtered to that unit; an
            ' empty code is not rejected and yields the lowest unit code of the company.
            strSQL = FncMakeSqlRead(PI_Cd)
            '----------------------------------------------
            ds = New DataSet

            '読込み実行
            RtnStatus = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If RtnStatus < 0 Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '------------------------------
            '   読込みデータ設定
            '   該当レコードなしの場合は処理終了
            '------------------------------
            If RtnStatus = Com01Def.Com01Err.Inv Then
                GetOneTani = 15
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If
            ' Only the first row is copied; any further rows are ignored.
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing

            GetOneTani = 0  '正常終了
            Exit Function
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 単位マスタを追加する
    ''' </summary>
    ''' <param name="PI_AddStruct">[in]追加するコード</param>
    ''' <param name="PI_CanCommit">[In]トランザクションを行うか否かフラグ</param>
    ''' <param name="PO_ErrMsg">[out]エラーの場合のメッセージ</param>
    ''' <returns>0:正常追加、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim myTrn As Boolean = False
        Dim strSQL As String

        FncInsert = -255

        Try
            PO_ErrMsg = ""

            ' When PI_CanCommit is True this call owns the transaction: it begins it here, commits
            ' on success and rolls back in Finally on failure. When False it neither begins nor
            ' ends one, leaving both to the caller.
            If PI_CanCommit = True Then
                '------------------------------
                'トランザクション開始
                '------------------------------
                RtnStatus = m_Com01.BeginTrans()
                If RtnStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                ' myTrn records that a transaction was actually begun here, so Finally rolls back
                ' only one this call opened and not one already committed below.
                myTrn = True
            End If

            '------------------------------
            'SQL文作成
            '------------------------------
            strSQL = ""
            strSQL = "INSERT INTO M21_TANI ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " TANI_CD, "
            strSQL = strSQL & " TANI_NM, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN, "
            strSQL = strSQL & " CNTER "

            strSQL = strSQL & ") VALUES ("

            ' The company code comes from FK01.gstrKaiCd, not from the struct, so the row is
            ' written for the current company.
            strSQL = strSQL & "'" & SqlQuote(FK01.gstrKaiCd) & "', "
            strSQL = strSQL & "'" & SqlQuote(PI_AddStruct.CD) & "', "
            ' The name is prepared by Com06.Com06_ForSql, and the N prefix makes the literal
            ' Unicode text.
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.NM, False) & "', "
            ' An empty date string falls back to the server time from GetSvrTime, so both dates
            ' are set even when the caller leaves them blank; a non-empty value is sent as given.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL = strSQL & "'" & SqlQuote(PI_AddStruct.TRK_YMD) & "', "
            Else
                strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL = strSQL & "'" & SqlQuote(PI_AddStruct.MNT_YMD) & "', "
            Else
                strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            strSQL = strSQL & "'" & SqlQuote(PI_AddStruct.INPMAN) & "', "
            ' A new row's CNTER starts at 0; each FncUpdate raises it by one.
            strSQL = strSQL & "0 "

            strSQL = strSQL & ") "

            '------------------------------
            'SQL実行
            '------------------------------
            '追加実行
            RtnStatus = m_Com01.RunSql(strSQL)
            ' Failures map to distinct codes: -100 for a duplicate primary key, -115 for a lock
            ' conflict, and -255 for anything else; each message names the unit code.
            If RtnStatus = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_AddStruct.CD & "])"

                FncInsert = -100
                Exit Function
            ElseIf RtnStatus = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_AddStruct.CD & "])"

                FncInsert = -115
                Exit Function
            ElseIf RtnStatus <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単位マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_AddStruct.CD & "])"
                Exit Function
            End If

            If PI_CanCommit = True Then
                '追加で成功した場合はコミットを行う
                m_Com01.Commit()
                ' Clearing myTrn after committing keeps Finally from rolling back.
                myTrn = False
            End If

            FncInsert = 0   '正常終了
            Exit Function
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            ' Rollback follows any nonzero result, including -255 left by an exception, but only
            ' when this call began the transaction; with PI_CanCommit False a failed insert is
            ' left for the caller to roll back.
            If FncInsert <> 0 And PI_CanCommit = True Then
                If myTrn = True Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
    End Function

#Region ""

    ''' <summary>
    ''' データベースの単位マスタを更新する
    ''' </summary>
    ''' <param name="PI_UpdStruct">[in]更新するコード</param>
    ''' <param name="PI_CanCommit">[In]トランザクションを行うか否かフラグ</param>
    ''' <param name="PO_ErrMsg">[out]エラーの場合のメッセージ</param>
    ''' <returns>0:正常更新、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim myTrn As Boolean = False
        Dim strSQL As String
        Dim iCnt As Integer
        Dim iLok As Integer

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '------------------------------
                'トランザクション開始
                '------------------------------
                RtnStatus = m_Com01.BeginTrans()
                If RtnStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                myTrn = True
            End If

            '------------------------------
            'ロック処理
            '------------------------------
            iLok = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If iLok <> 0 Then
                FncUpdate = iLok
                Exit Function
            End If

            '------------------------------
            'SQL文作成
            '------------------------------
            strSQL = ""
            ' Only the name, maintenance date, inputter and counter change; TRK_YMD and the key
            ' columns are left as they are.
            strSQL = "UPDATE M21_TANI SET "
            strSQL = strSQL & " TANI_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL = strSQL & " MNT_YMD = '" & SqlQuote(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSQL = strSQL & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            strSQL = strSQL & " INPMAN = '" & SqlQuote(PI_UpdStruct.INPMAN) & "', "
            ' Raising CNTER in the same statement makes any copy read before this update fail its
            ' next counter check.
            strSQL = strSQL & " CNTER = (CNTER + 1) "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TANI_CD = '" & SqlQuote(PI_UpdStruct.CD) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' "

            '------------------------------
            'SQL実行
            '------------------------------
            '更新実行
            RtnStatus = m_Com01.RunSql(strSQL, iCnt)
            If RtnStatus = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_UpdStruct.CD & "])"

                FncUpdate = -115
                Exit Function
            ElseIf RtnStatus <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単位マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_UpdStruct.CD & "])"
                Exit Function
            End If

            ' Exactly one row must change; any other count leaves the result at -255, so Finally
            ' rolls back when this call owns the transaction.
            If iCnt <> 1 Then
                '更新データがない
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_UpdStruct.CD & "])"
                Exit Function
            End If

            If PI_CanCommit = True Then
                '更新で成功した場合はコミットを行う
                m_Com01.Commit()
                myTrn = False
            End If

            FncUpdate = 0   '正常終了
            Exit Function
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            If FncUpdate <> 0 And PI_CanCommit = True Then
                If myTrn = True Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' データベースの単位マスタを削除する
    ''' </summary>
    ''' <param name="PI_Cd">[in]削除するコード</param>
    ''' <param name="PI_CanCommit">[In]トランザクションを行うか否かフラグ</param>
    ''' <param name="PO_ErrMsg">[out]エラーの場合のメッセージ</param>
    ''' <returns>0:正常更新、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim myTrn As Boolean = False
        Dim strSQL As String
        Dim iCnt As Integer
        Dim iLok As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '------------------------------
                'トランザクション開始
                '------------------------------
                RtnStatus = m_Com01.BeginTrans()
                If RtnStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                myTrn = True
            End If

            '------------------------------
            'ロック処理
            '------------------------------
            iLok = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If iLok <> 0 Then
                FncDelete = iLok
                Exit Function
            End If

            '------------------------------
            'SQL文作成
            '------------------------------
            strSQL = ""
            strSQL = "DELETE FROM M21_TANI "

            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TANI_CD = '" & SqlQuote(PI_Cd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' "

            '------------------------------
            'SQL実行
            '------------------------------
            '削除実行
            RtnStatus = m_Com01.RunSql(strSQL)
            ' No affected-row count is checked; the lock step above has already found the row.
            If RtnStatus = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_Cd & "])"

                FncDelete = -115
                Exit Function
            ElseIf RtnStatus <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単位マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_Cd & "])"
                Exit Function
            End If

            If PI_CanCommit = True Then
                '更新で成功した場合はコミットを行う
                m_Com01.Commit()
                myTrn = False
            End If

            FncDelete = 0   '正常終了
            Exit Function
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            If FncDelete <> 0 And PI_CanCommit = True Then
                If myTrn = True Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' データをロックする
    ''' </summary>
    ''' <param name="PI_Cd">[in]ロックするコード</param>
    ''' <param name="PO_ErrMsg">[out]エラーの場合のメッセージ</param>
    ''' <param name="PI_OldCnter">[in]対比を行う場合の更新回数(省略可)</param>
    ''' <returns>0:正常終了、0以外:異常</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim RtnStatus As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""

            '----------------------------------------------
            '自データロック
            '----------------------------------------------
            strSQL = ""
            ' UPDLOCK makes SQL Server hold an update lock on the selected row until the
            ' transaction ends, so another session cannot change it between this check and the
            ' caller's UPDATE or DELETE; outside a transaction the lock ends with the statement.
            strSQL = "SELECT CNTER FROM M21_TANI WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TANI_CD = '" & SqlQuote(PI_Cd) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' "

            ds = New DataSet

            '読込み実行
            RtnStatus = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' The ExecuteAdapter status maps to this method's codes: lock conflict, missing row as
            ' -150, success with the optional counter check, and anything else as -255.
            Select Case RtnStatus
                Case Com01Def.Com01Err.LockErr
                    '他の端末で処理中のため更新できません
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_Cd & "])"

                    ' A lock conflict returns -115.
                    FncLockMyRec = -115
                    Exit Function

                Case Com01Def.Com01Err.Inv
                    '他の端末で削除されている
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_Cd & "])"

                    FncLockMyRec = -150
                    Exit Function

                Case Com01Def.Com01Err.Ok

                    '更新回数が異なっている
                    If PI_OldCnter <> -1 Then
                        If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            '自分を他でロックしようとしたときから更新回数が違っている
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード[" & PI_Cd & "])"

                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If

                Case Else
                    PO_ErrMsg = "単位マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(単位マスタ　単位コード=" & PI_Cd & ")"
                    ' This exit leaves ds undisposed; the Finally block disposes it.
                    Exit Function

            End Select

            ' ds is set to Nothing after disposing so the Finally block skips it.
            ds.Dispose()
            ds = Nothing

            FncLockMyRec = 0   '正常終了
            Exit Function
        Catch Exp As Exception
            Dim ST As New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)

            PO_ErrMsg = Exp.Message & vbCrLf & vbCrLf & SF.GetMethod().ReflectedType.ToString() & vbCrLf & SF.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

#End Region

End Class
