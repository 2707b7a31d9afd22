' Reads and maintains customer classification rows in M31_TOKSK_BNR for the company code held in
' FK01.gstrKaiCd, sending all SQL through the Com01 object given to the constructor. Reads build
' their SELECT with FncMakeSqlRead, which joins M29_TANTO for the inputter's name, and turn rows
' into MstDef.gtypBnr values through SetToStruct. Insert, update and delete open and commit their
' own transaction only when PI_CanCommit is True, and roll it back in Finally when the result is
' not 0. Update and delete first take a row lock through FncLockMyRec, which can also compare
' CNTER. Delete first checks M32_TOKSK usage through FncDeleteCheck. Public methods report an
' Integer status, with -255 as the default failure, and a message in PO_ErrMsg instead of
' throwing.
Option Explicit On

Public Class CLS_M31_TokskBnr

    Private Const C_CLASS_NAME As String = "CLS_M31_TokskBnr"

    ''' <summary>
    ''' Every query, RunSql call and transaction call in this class goes through this object. It is
    ''' public and assignable, so the Nothing check in New holds only at construction time.
    ''' </summary>
    Public _dataAccess As Com01
    Sub New(ByRef PI_Com01 As Com01)

        ' This is the only place where the class throws on purpose. Every other method turns
        ' failures into a status code and message.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M31_TokskBnr初期化エラー  PI_Com01がNothingです")
        Else
            _dataAccess = PI_Com01
        End If

    End Sub

#Region "得意先分類マスタ読込処理 FncGetTokskBnr(1/2)"

    ''' <summary>
    ''' 得意先分類マスタ読込処理（一括読込）
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <param name="PO_DataList"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTokskBnr(ByVal PI_Kbn As String,
                            ByRef PO_DataList As List(Of MstDef.gtypBnr),
                            ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "GetTokskBnr"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim typData As New MstDef.gtypBnr

        ' The result starts at -255, so every early Exit Function below leaves -255 unless it sets
        ' a code. A Nothing list, a failed read and a caught exception all return -255, while Inv
        ' is passed back to the caller unchanged.
        GetTokskBnr = -255

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "得意先分類データを設定するリストがNothingです"
                Exit Function
            End If

            'Listクリア
            PO_DataList.Clear()

            strSql = ""
            ' An empty code adds no CD filter. An empty PI_Kbn adds no KBN filter either, so ""
            ' returns every classification for the current company, ordered by KBN and then CD.
            strSql = FncMakeSqlRead(PI_Kbn, "")

            ds = New DataSet
            ' ExecuteAdapter fills the local DataSet. A negative result counts as a read failure,
            ' and Inv is returned as-is without reading any tables.
            Com01Err = _dataAccess.ExecuteAdapter(strSql, ds, "")
            If Com01Err < 0 Then
                PO_ErrMsg = "得意先分類マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                GetTokskBnr = Com01Def.Com01Err.Inv
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If

            'データセットからデータテーブルを取り出す
            '取り出したデータテーブルを構造体に移し返し
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                ' Each row is converted by SetToStruct and then appended, so the list keeps the
                ' ORDER BY order from FncMakeSqlRead.
                Call SetToStruct(ds.Tables(0).Rows(i), typData)

                PO_DataList.Add(typData)

            Next

            ds.Dispose()
            ds = Nothing

            If Com01Err = Com01Def.Com01Err.Inv Then
                GetTokskBnr = Com01Def.Com01Err.Inv
                Exit Function
            End If

            ' Only a read that returned Ok and converted every row without an exception reaches 0.
            GetTokskBnr = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            ' Frame 0 of a StackTrace created here is the current method, so the message names
            ' this class and this method after the exception text. The status stays at -255.
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            Try
                ' Finally disposes the DataSet on the exception and early-exit paths too. The
                ' empty inner Catch stops a disposal error from escaping after the status has been
                ' set.
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

#Region "SetToStruct FncGetTokskBnr(1/2)"
    ''' <summary>
    ''' 取り出したデータテーブルを構造体に移し返し
    ''' </summary>
    ''' <param name="PI_DataRow"></param>
    ''' <param name="PO_Struct"></param>
    ''' <remarks></remarks>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' The structure is reset first. Each field is then taken from a column named in
        ' FncMakeSqlRead's select list; INPMAN_RM is the alias produced by the join.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.KBN = .Item("TOKSK_BNR_KBN")       '得意先分類区分
            PO_Struct.CD = .Item("TOKSK_BNR_CD")       '得意先分類CD
            PO_Struct.NM = .Item("TOKSK_BNR_NM")    '得意先分類名
            ' Dates are formatted with the invariant culture as zero-padded year/month/day and
            ' 24-hour time, so the string does not depend on the machine's regional settings.
            ' FncInsert and FncUpdate write these strings back unchanged when they are not empty.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)      '登録年月日
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)      '更新年月日
            PO_Struct.INPMAN = .Item("INPMAN")           '登録担者
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            ' This counter is the value FncUpdate later passes to FncLockMyRec to detect changes
            ' made since the read.
            PO_Struct.CNTER = CInt(.Item("CNTER"))		' カウンタ
        End With

    End Sub
#End Region

#Region "得意先分類マスタ読込処理 FncGetTokskBnr(2/2)"

    ''' <summary>
    ''' 得意先分類マスタ読込処理（一括読込）
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <param name="PO_Ds"></param>
    ''' <param name="PI_TableNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTokskBnr(ByRef PI_Kbn As String,
                            ByRef PO_Ds As DataSet,
                            ByRef PI_TableNm As String,
                            ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "GetTokskBnr"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String

        ' This overload leaves rows as a DataSet. ExecuteAdapter fills the caller's DataSet under
        ' PI_TableNm, and the method neither disposes it nor converts rows, because the DataSet
        ' belongs to the caller.
        GetTokskBnr = -255

        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "得意先分類データを設定するDataSetがNothingです"
                Exit Function
            End If

            strSql = ""
            strSql = FncMakeSqlRead(PI_Kbn, "")

            ' The same SELECT as the list overload is used, with no CD filter. A negative result
            ' is -255 with a message, and Inv is returned unchanged.
            Com01Err = _dataAccess.ExecuteAdapter(strSql, PO_Ds, PI_TableNm)
            If Com01Err < 0 Then
                PO_ErrMsg = "得意先分類マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                GetTokskBnr = Com01Def.Com01Err.Inv
                Exit Function
            End If

            GetTokskBnr = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        End Try

    End Function

#End Region

#Region "SQL作成 FncGetTokskBnr(共通・区分で検索)"

    ''' <summary>
    ''' SQL作成
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 改行時は、必ず末尾にスペースを入れること！
    ''' </remarks>
    Private Function FncMakeSqlRead(ByVal PI_Kbn As String,
                                    ByVal PI_Cd As String) As String

        Dim strSql As String = ""

        strSql = ""
        ' Each fragment starts or ends with a space, so the concatenated pieces never run together
        ' into one token.
        strSql = "SELECT "
        '--2015.04.03 修正 START -------------------------------------------------------------
        strSql += " TKB.TOKSK_BNR_KBN, "
        strSql += " TKB.TOKSK_BNR_CD, "
        strSql += " TKB.TOKSK_BNR_NM, "
        '--2015.04.03 修正　END  -------------------------------------------------------------
        strSql += " TKB.TRK_YMD, "                  '登録日
        strSql += " TKB.MNT_YMD, "                 '更新日
        strSql += " TKB.INPMAN, "                   '登録担者
        strSql += " TKB.CNTER, "
        ' The LEFT JOIN keeps classification rows whose INPMAN has no matching M29_TANTO row.
        ' IsNull turns the missing name into '', so SetToStruct reads a string instead of DBNull.
        strSql += " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        strSql += "FROM "
        strSql += " M31_TOKSK_BNR AS TKB "
        strSql += "LEFT JOIN M29_TANTO AS TNT ON "
        ' The join matches on both the employee code and the company code, so an employee code
        ' that exists only in another company does not supply a name.
        strSql += " TNT.TAN_CD = TKB.INPMAN AND "
        strSql += " TNT.KAISYA_CD = TKB.KAISYA_CD "
        '2020.04.17 会社コードを条件に追加
        strSql += "WHERE "
        ' Each optional filter ends with AND, and the company condition always follows, so the
        ' WHERE clause is complete for every combination. For example, Kbn "2" with Cd "" gives
        ' WHERE TKB.TOKSK_BNR_KBN = '2' AND TKB.KAISYA_CD = '<company>'.
        If PI_Kbn <> "" Then
            strSql += " TKB.TOKSK_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND "
        End If
        If PI_Cd <> "" Then
            strSql += " TKB.TOKSK_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
        End If
        ' The company filter is always applied, so rows belonging to other companies are never
        ' returned by any read in this class.
        strSql += " TKB.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        strSql += "ORDER BY TKB.TOKSK_BNR_KBN, TKB.TOKSK_BNR_CD ASC "

        Return strSql

    End Function

    ''' <summary>
    ''' SQL文字列用にシングルクォーテーションを変換する
    ''' </summary>
    ''' <param name="PI_Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncSqlStr(ByVal PI_Value As String) As String

        ' Each single quote is doubled so the value stays inside one SQL string literal. For
        ' example, ab'c becomes ab''c. No other character is changed.
        Return Replace(PI_Value, "'", "''")

    End Function

#End Region

#Region "得意先分類マスタ読込処理（キーを指定して１件読込）"

    ''' <summary>
    ''' 得意先分類マスタ読込処理（キーを指定して１件読込）
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <param name="PI_Cd"></param>
    ''' <param name="PO_Data"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOneTokskBnr(ByVal PI_Kbn As String,
                               ByVal PI_Cd As String,
                               ByRef PO_Data As MstDef.gtypBnr,
                               ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "GetOneTokskBnr"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing

        ' The same -255 default applies here. On Inv, PO_Data stays in the state Initialize left
        ' it and the caller gets Inv back.
        GetOneTokskBnr = -255

        Try
            PO_ErrMsg = ""

            'クリア
            PO_Data.Initialize()
            strSql = ""

            ' Passing both KBN and CD narrows the read to one key within the company. SetToStruct
            ' then copies the first returned row into PO_Data.
            strSql = FncMakeSqlRead(PI_Kbn, PI_Cd)

            ds = New DataSet
            Com01Err = _dataAccess.ExecuteAdapter(strSql, ds, "")
            If Com01Err < 0 Then
                PO_ErrMsg = "得意先分類マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                GetOneTokskBnr = Com01Def.Com01Err.Inv
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If

            'データテーブルを構造体に移し返し
            Call SetToStruct(ds.Tables(0).Rows(0), PO_Data)
            ' Disposal happens here on success. Finally covers the early exits and exceptions.
            ds.Dispose()
            ds = Nothing

            GetOneTokskBnr = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

#Region "得意先分類マスタ登録処理　FncInsert"

    ''' <summary>
    ''' 得意先分類マスタ登録処理
    ''' </summary>
    ''' <param name="PI_AddStruct"></param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr,
                               ByRef PI_CanCommit As Boolean,
                               ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "AddBnr"

        Dim Com01Err As Com01Def.Com01Err

        Dim strSql As String

        ' BlnTran is True only while a transaction opened by this call is still uncommitted.
        ' Finally uses it to decide whether to roll back.
        Dim BlnTran As Boolean = False

        FncInsert = -255

        Try
            PO_ErrMsg = ""

            ' When PI_CanCommit is False, this method neither begins, commits nor rolls back. The
            ' caller's own transaction, if any, decides the outcome.
            If PI_CanCommit = True Then

                'トランザクション開始
                Com01Err = _dataAccess.BeginTrans()

                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                BlnTran = True

            End If

            'INSERT文作成
            strSql = ""
            ' The VALUES list below follows this column order exactly, so a column added here also
            ' needs a value added in the same position.
            strSql = "INSERT INTO M31_TOKSK_BNR ("
            strSql += " KAISYA_CD, "
            strSql += " TOKSK_BNR_KBN, "                '得意先分類区分
            strSql += " TOKSK_BNR_CD, "                '得意先分類コード
            '--2015.04.03 修正　START --------------------------------------------------------------------------
            strSql += " TOKSK_BNR_NM, "                  '得意先分類名
            '--2015.04.03 修正　 END --------------------------------------------------------------------------
            strSql += " TRK_YMD, "                      '登録年月日
            strSql += " MNT_YMD, "                      '更新年月日
            strSql += " INPMAN, "                       '入力こまん
            strSql += " CNTER "                         'カウンタ
            strSql += ") VALUES ("
            ' The company code is written as-is, while the key values go through FncSqlStr.
            strSql += "'" & FK01.gstrKaiCd & "', "
            strSql += "'" & FncSqlStr(PI_AddStruct.KBN) & "', "
            ' After the code, the name is written as an N'...' Unicode literal and escaped by
            ' Com06.Com06_ForSql rather than FncSqlStr.
            strSql += "'" & FncSqlStr(PI_AddStruct.CD) & "', "
            '--2015.04.03 修正　START --------------------------------------------------------------------------
            strSql += "N'" & Com06.Com06_ForSql(PI_AddStruct.NM, False) & "', "
            '--2015.04.03 修正　 END --------------------------------------------------------------------------
            '--2018.09.03 修正　START --------------------------------------------------------------------------
            If PI_AddStruct.TRK_YMD <> "" Then
                ' An empty TRK_YMD or MNT_YMD is replaced by the time from
                ' FK01.gcnnMain.GetSvrTime(False). Otherwise the caller's string, such as one
                ' formatted by SetToStruct, is quoted and stored.
                strSql += "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                strSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSql += "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                strSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            '--2018.09.03 修正　 END --------------------------------------------------------------------------
            strSql += "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
            ' New rows start with CNTER 0. Each FncUpdate adds one to it.
            strSql += "0 "
            strSql += ") "

            ' Status mapping: a duplicate key gives -100, a lock conflict gives -115, and any
            ' other non-Ok result keeps -255. Each case sets a message that names the KBN and CD.
            Com01Err = _dataAccess.RunSql(strSql, 0)
            If Com01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_AddStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -100
                Exit Function
            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_AddStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_AddStruct.CD & "])"
                FncInsert = -115
                Exit Function
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先分類マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_AddStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_AddStruct.CD & "])"
                Exit Function
            End If

            'commit
            If PI_CanCommit = True Then
                ' Setting BlnTran to False right after Commit stops the Finally block from rolling
                ' back a committed transaction.
                _dataAccess.Commit()
                BlnTran = False
            End If

            FncInsert = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            'Rollback
            If FncInsert <> 0 And PI_CanCommit = True And BlnTran = True Then
                ' The rollback runs when the result is not 0 and this call opened the transaction.
                ' That covers every early exit and every exception after BeginTrans succeeded.
                _dataAccess.RollBack()
                BlnTran = False
            End If
        End Try

    End Function

#End Region

#Region "得意先分類マスタ更新処理　FncUpdate"

    ''' <summary>
    ''' 得意先分類マスタ更新処理
    ''' </summary>
    ''' <param name="PI_UpdStruct"></param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr,
                               ByRef PI_CanCommit As Boolean,
                               ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "SetBnr"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim BlnTran As Boolean = False
        Dim IntRecCnt As Integer
        Dim IntLockRet As Integer

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then

                'トランザクション開始
                Com01Err = _dataAccess.BeginTrans()

                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                ' The lock that follows runs inside this transaction, so its UPDLOCK is held until
                ' Commit or RollBack.
                BlnTran = True

            End If

            'レコードをロックする
            '（他画面から更新された場合を考慮し、更新時のカウンタをわたす）
            IntLockRet = FncLockMyRec(PI_UpdStruct.KBN, PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The counter the caller read earlier is passed in for comparison. For example, if the
            ' caller read CNTER 3 and another process has since updated the row to 4, FncLockMyRec
            ' returns -100. A deleted row returns -150, and a lock failure returns -255. The code
            ' and the message FncLockMyRec already set are returned unchanged.
            If IntLockRet <> Com01Def.Com01Err.Ok Then
                FncUpdate = IntLockRet
                Exit Function
            End If

            strSql = ""
            '-- シングルクォーテーション対応 start -----
            strSql = "UPDATE M31_TOKSK_BNR SET "
            ' Only the name, MNT_YMD and INPMAN are overwritten, and CNTER is incremented. KBN,
            ' CD, company code and TRK_YMD keep their stored values.
            strSql += " TOKSK_BNR_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.NM, False) & "', "

            '--2018.09.03 修正　START --------------------------------------------------------------------------
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSql += " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSql += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            '--2018.09.03 修正　 END --------------------------------------------------------------------------
            strSql += " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Incrementing the counter in the same statement means any other holder of the old
            ' value fails its next counter check in FncLockMyRec.
            strSql += " CNTER = (CNTER + 1) " '                カウントアップ
            strSql += "WHERE "
            strSql += " TOKSK_BNR_KBN = '" & FncSqlStr(PI_UpdStruct.KBN) & "' AND "
            strSql += " TOKSK_BNR_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
            strSql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            '-- シングルクォーテーション対応 end -----

            Com01Err = _dataAccess.RunSql(strSql, IntRecCnt)
            ' Status mapping: a lock conflict gives -115, any other error gives -255, and an Ok
            ' run that affected anything other than exactly one row also gives -255 with a "no
            ' data" message.
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_UpdStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_UpdStruct.CD & "])"
                FncUpdate = -115
                Exit Function
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_UpdStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_UpdStruct.CD & "])"
                Exit Function
            ElseIf IntRecCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_UpdStruct.KBN & "]、" _
                                      & "得意先分類コード[" & PI_UpdStruct.CD & "])"
                Exit Function
            End If

            'commit
            If PI_CanCommit = True Then
                _dataAccess.Commit()
                BlnTran = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            'Rollback
            If FncUpdate <> 0 And PI_CanCommit = True And BlnTran = True Then
                _dataAccess.RollBack()
                BlnTran = False
            End If

        End Try

    End Function

#End Region

#Region "得意先分類マスタ削除処理　FncDelete"

    ''' <summary>
    ''' 得意先分類マスタ削除処理 （共通）
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <param name="PI_Cd"></param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Kbn As String,
                               ByVal PI_Cd As String,
                               ByRef PI_CanCommit As Boolean,
                               ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "FncDelete"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim BlnTran As Boolean = False
        Dim IntLockRet As Integer
        Dim iRet As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            '得意先分類コードが使われているかを確認
            iRet = FncDeleteCheck(PI_Kbn, PI_Cd, PO_ErrMsg)
            ' The usage check runs before the transaction and the lock. A failed check returns
            ' -255 and "in use" returns -105, each with the check's message.
            If iRet < 0 Then
                Exit Function
            ElseIf iRet = Com01Def.Com01Err.Inv Then
                FncDelete = -105
                Exit Function
            End If

            ' The transaction is opened only after the usage check passes, so a blocked delete
            ' never begins a transaction.
            If PI_CanCommit = True Then

                'トランザクション開始
                Com01Err = _dataAccess.BeginTrans()

                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                BlnTran = True

            End If

            'レコードをロックする
            IntLockRet = FncLockMyRec(PI_Kbn, PI_Cd, PO_ErrMsg, -1)
            ' Passing -1 skips the counter comparison, so the delete only needs the row to exist
            ' and be lockable. A row that has already disappeared gives -150.
            If IntLockRet <> Com01Def.Com01Err.Ok Then
                FncDelete = IntLockRet
                Exit Function
            End If

            strSql = ""
            strSql = "DELETE FROM M31_TOKSK_BNR "

            strSql += "WHERE " & _
                      " TOKSK_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND " & _
                      " TOKSK_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND " & _
                      " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' The affected-row count is not read here. Existence was already confirmed by the lock
            ' step inside the same transaction when PI_CanCommit is True.
            Com01Err = _dataAccess.RunSql(strSql, 0)
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                      & "得意先分類コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Function
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "得意先分類マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                      & "得意先分類コード[" & PI_Cd & "])"
                Exit Function
            End If

            'commit
            If PI_CanCommit = True Then
                ' As in FncInsert and FncUpdate, clearing BlnTran after Commit keeps Finally from
                ' rolling back.
                _dataAccess.Commit()
                BlnTran = False
            End If

            FncDelete = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            'Rollback
            If FncDelete <> 0 And PI_CanCommit = True And BlnTran = True Then
                _dataAccess.RollBack()
                BlnTran = False
            End If
        End Try

    End Function

#End Region

#Region "得意先分類マスタロック　FncLockMyRec"

    ''' <summary>
    ''' 得意先分類マスタレコードロック処理
    ''' </summary>
    ''' <param name="PI_Kbn"></param>
    ''' <param name="PI_Cd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <param name="PI_OldCnter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Kbn As String,
                                 ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Const C_THIS_METHOD_NAME As String = "LockMyRec"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing

        ' Results: 0 when the row is locked and, if a counter was given, it matches; -100 on a
        ' counter mismatch; -150 when the read returns Inv; -255 for a lock conflict, any other
        ' read failure or an exception. Each non-zero case sets a message.
        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""
            strSql = ""
            ' UPDLOCK makes SQL Server hold an update lock on the matched row until the enclosing
            ' transaction ends. That is why FncUpdate and FncDelete open their transaction before
            ' calling this method.
            strSql = "SELECT CNTER FROM M31_TOKSK_BNR WITH (UPDLOCK) "

            strSql += "WHERE " & _
                      " TOKSK_BNR_KBN = '" & FncSqlStr(PI_Kbn) & "' AND " & _
                      " TOKSK_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND " & _
                      " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ds = New DataSet
            Com01Err = _dataAccess.ExecuteAdapter(strSql, ds, "")
            If Com01Err = Com01Def.Com01Err.Ok Then
                ' The default -1 means "existence and lock only". Any other value is compared with
                ' the stored CNTER of the first returned row.
                If PI_OldCnter <> -1 Then
                    If CInt(ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                    Else
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                              & "得意先分類コード[" & PI_Cd & "])"
                        FncLockMyRec = -100
                        Exit Function
                    End If
                End If

            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                      & "得意先分類コード[" & PI_Cd & "])"
                Exit Function
            ElseIf Com01Err = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                      & "得意先分類コード[" & PI_Cd & "])"
                FncLockMyRec = -150
                Exit Function
            Else
                PO_ErrMsg = "得意先分類マスタのロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(得意先分類マスタ　得意先分類区分[" & PI_Kbn & "]、" _
                                      & "得意先分類コード[" & PI_Cd & "])"
                Exit Function
            End If

            ' This is reached only on Ok with a matching counter or no counter. Finally disposes
            ' the DataSet on the other paths.
            ds.Dispose()
            ds = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

        End Try

    End Function

#End Region

#Region "得意先分類が使われているか確認 FncDeleteCheck"

    ''' <summary>
    ''' 共通マスタ削除時　得意先分類が使われているかを確認する
    ''' </summary>
    ''' <param name="PI_DelKbn"></param>
    ''' <param name="PI_DelCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_DelKbn As String,
                                 ByVal PI_DelCd As String,
                                 ByRef PO_ErrMsg As String) As Integer

        Const C_THIS_METHOD_NAME As String = "FncDeleteCheck"

        Dim Com01Err As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Dim Field As String, Table As String, TableNm As String


        ' Results: 0 when the read returns Inv, which is treated here as no customer using the
        ' code; Inv when the read succeeds; -255 for any other read result or an exception.
        FncDeleteCheck = -255

        Try
            PO_ErrMsg = ""
            Table = ""
            TableNm = ""
            Field = ""

            ' KBN "1" to "5" choose TOKSK_BNR_CD1 to TOKSK_BNR_CD5 of M32_TOKSK, so each
            ' classification kind is checked against its own customer column.
            Select Case PI_DelKbn
                Case "1"   '得意先分類
                    Table = "M32_TOKSK"
                    Field = "TOKSK_BNR_CD1"
                    TableNm = "得意先マスタ"
                Case "2"   '得意先分類2
                    Table = "M32_TOKSK"
                    Field = "TOKSK_BNR_CD2"
                    TableNm = "得意先マスタ"
                Case "3"   '得意先分類3
                    Table = "M32_TOKSK"
                    Field = "TOKSK_BNR_CD3"
                    TableNm = "得意先マスタ"
                Case "4"   '得意先分類4
                    Table = "M32_TOKSK"
                    Field = "TOKSK_BNR_CD4"
                    TableNm = "得意先マスタ"
                Case "5"   '得意先分類5
                    Table = "M32_TOKSK"
                    Field = "TOKSK_BNR_CD5"
                    TableNm = "得意先マスタ"
            End Select

            strSql = ""
            ' For example, Kbn "3" and Cd "A1" produce SELECT TOKSK_BNR_CD3 FROM M32_TOKSK WHERE
            ' TOKSK_BNR_CD3 = 'A1' AND KAISYA_CD = '<company>'. Only the code value is escaped;
            ' the table and column names come from the Select Case above.
            strSql = "SELECT " & Field & " FROM " & Table & " WHERE " & Field & " = '" & FncSqlStr(PI_DelCd) & "' "
            strSql += " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ds = New DataSet
            Com01Err = _dataAccess.ExecuteAdapter(strSql, ds, "")
            ' An Ok result is taken to mean the classification is used by the customer master,
            ' which blocks the delete with Inv (15). Only Inv from the read lets FncDeleteCheck
            ' return 0. Every other outcome returns -255 with a message.
            If Com01Err = Com01Def.Com01Err.Ok Then

                PO_ErrMsg = "この得意先分類は" & TableNm & "で使用されているため削除できません(得意先分類区分[" & PI_DelKbn & "]、得意先分類コード[" & PI_DelCd & "])"
                FncDeleteCheck = Com01Def.Com01Err.Inv

                Exit Function

            ElseIf Com01Err <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = TableNm & "での使用チェックに失敗しました(得意先分類区分[" & PI_DelKbn & "]、得意先分類コード[" & PI_DelCd & "])"
                Exit Function
            End If

            ds.Dispose()

            ' Reaching 0 means the read returned Inv, so FncDelete goes on to begin its
            ' transaction and lock the row.
            FncDeleteCheck = 0

        Catch ex As Exception

            'エラー
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                      & objStackFrame.GetMethod().Name

        End Try

    End Function

#End Region

End Class
