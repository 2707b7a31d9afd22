''' <summary>
''' Reads and maintains office rows in M20_JIGYOUSYO for the company code in FK01.gstrKaiCd, through
''' the Com01 object held in Db. Every read goes through FncMakeSqlRead, which builds its WHERE
''' clause from the shared filter m_Joken, and SetToStruct, which copies each row into an
''' OfficeRecord. Writes use a change counter (CNTER) for concurrency. FncUpdate and FncDelete first
''' call FncLockMyRec, which takes an update lock on the row and can compare the stored counter with
''' the one the caller read. FncDelete also calls FncDeleteCheck first, which refuses the delete
''' while any listed table still has rows for the office. Methods report through an Integer result
''' plus PO_ErrMsg instead of throwing.
''' </summary>
Public Class OfficeRepository
    Private Const C_CLASS_NAME = "CLS_M20_001"
    ''' <summary>
    ''' Connection object passed to the constructor; all queries, statements and transactions in
    ''' this class run through it, so callers that pass PI_CanCommit = False share its transaction.
    ''' </summary>
    Public Db As Com01 = Nothing

    'コンストラクタ
    Sub New(ByRef PI_Com01 As Com01)
        ' Fails at construction, because no method checks Db for Nothing before calling it.
        If ((PI_Com01 Is Nothing)) Then
            Throw New Exception("CLS_M20_001初期化エラー  PI_Com01がNothingです")
        End If

        Db = PI_Com01
        ' Without this reset Cnter would default to 0 and FncMakeSqlRead would add "JG.CNTER = 0".
        ' The empty strings and -1 set here mean no filter, so the first read returns all offices
        ' of the company.
        m_Joken.Initialize()

    End Sub


    '===================================================================================
    'List(Of OfficeRecord)取得処理
    '在庫状況表示表示用(事業所ごと)
    '===================================================================================
    Public Function GetJigyou(ByRef PO_DataList As List(Of OfficeRecord), ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing
        Dim wrkData As New OfficeRecord

        ' The result stays -255 on every early Exit Try and on exceptions. Only the success path
        ' sets 0, and the Inv result sets 15.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            '***格納クリア
            If ((PO_DataList Is Nothing)) Then
                PO_ErrMsg = "事業所データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is cleared before the query, so on any later failure or the Inv result the
            ' caller gets an empty list, not stale rows.
            PO_DataList.Clear()

            strSQL = ""
            ' The SQL reflects whatever m_Joken holds at this moment, including the single-code
            ' range GetOneJigyou leaves behind.
            strSQL = FncMakeSqlRead()

            dsData = New DataSet
            ' An empty table name is passed, so the rows are read back from Tables(0) below.
            ComRtn = Db.ExecuteAdapter(strSQL, dsData, "")
            If ((ComRtn < 0)) Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is not below zero, so it passes the failure check above. It yields 15 with the
            ' list left empty.
            If (ComRtn = Com01Def.Com01Err.Inv) Then
                intFncRtn = 15
                dsData.Dispose()
                dsData = Nothing
                Exit Try
            End If

            For i = 0 To dsData.Tables(0).Rows.Count - 1
                ' OfficeRecord is a Structure, so Add stores a copy. Reusing wrkData is sound
                ' because SetToStruct re-initializes it on every row.
                SetToStruct(dsData.Tables(0).Rows(i), wrkData)
                PO_DataList.Add(wrkData)
            Next

            dsData.Dispose()
            dsData = Nothing

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ' A StackTrace created inside the catch has the current method as frame 0. The message
            ' therefore ends with this class's type name and the method name, after the exception
            ' text.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            Try
                ' Covers the Exit Try and exception paths that leave dsData set. Paths that
                ' already disposed it set it to Nothing, so it is not disposed twice.
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intFncRtn
    End Function

    ''' <summary>
    ''' Initialize runs first so fields not read from the row (KousinSiji) are reset to their
    ''' defaults. The column names here must match the aliases FncMakeSqlRead selects.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As OfficeRecord)
        PO_Struct.Initialize()

        With PI_DataRow
            ' Only the four account names are guarded with IsNull in the query. Every other column
            ' is assigned straight from the row, so a database null there raises a conversion
            ' exception that the calling method's Catch turns into -255.
            PO_Struct.Code = .Item("JIGYOU_CD")
            PO_Struct.Name = .Item("JIGYOU_NM")
            PO_Struct.Remark = .Item("JIGYOU_RM")
            PO_Struct.PRINT_MOJI1 = .Item("PRINT_MOJI1")
            PO_Struct.PRINT_MOJI2 = .Item("PRINT_MOJI2")
            PO_Struct.PRINT_MOJI3 = .Item("PRINT_MOJI3")
            PO_Struct.AccountCode1 = .Item("KOZA_CD_1")
            PO_Struct.AccountCode2 = .Item("KOZA_CD_2")
            PO_Struct.AccountCode3 = .Item("KOZA_CD_3")
            PO_Struct.AccountCode4 = .Item("KOZA_CD_4")
            PO_Struct.AccountName1 = .Item("KOZA_NM_1")
            PO_Struct.AccountName2 = .Item("KOZA_NM_2")
            PO_Struct.AccountName3 = .Item("KOZA_NM_3")
            PO_Struct.AccountName4 = .Item("KOZA_NM_4")
            ' Invariant culture keeps the separators fixed whatever the machine's regional
            ' settings are. FncInsert and FncUpdate write these strings back unchanged when they
            ' are not empty.
            PO_Struct.RegisteredDate = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.UpdatedDate = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub


    '===================================================================================
    'DataSet取得処理
    '===================================================================================
    Public Function GetJigyou(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim strSQL As String

        ' This overload fills a DataSet the caller owns rather than a list. It neither clears nor
        ' disposes PO_Ds, so repeated calls with the same PI_TableNm go into the caller's existing
        ' DataSet.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            If ((PO_Ds Is Nothing)) Then
                PO_ErrMsg = "事業所データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSQL = ""
            strSQL = FncMakeSqlRead()
            ' Uses the same FncMakeSqlRead query, so the DataSet has the same columns and order as
            ' the list overload.
            ComRtn = Db.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If ((ComRtn < 0)) Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If (ComRtn = Com01Def.Com01Err.Inv) Then
                ' As in the list overload, Inv yields 15, and this is the caller's signal that
                ' nothing was read.
                intFncRtn = 15
                Exit Try
            End If

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        End Try

        Return intFncRtn
    End Function

    ''' <summary>
    ''' Builds the shared SELECT for both GetJigyou overloads and GetOneJigyou. The account codes
    ''' are resolved to names by four joins, and the rows are filtered by m_Joken and the company
    ''' code.
    ''' </summary>
    Private Function FncMakeSqlRead() As String

        Dim strSQL As String
        strSQL = ""

        strSQL = ""
        strSQL = "SELECT "
        strSQL = strSQL & " JG.JIGYOU_CD, "
        strSQL = strSQL & " JG.JIGYOU_NM, "
        strSQL = strSQL & " JG.JIGYOU_RM, "
        strSQL = strSQL & " JG.PRINT_MOJI1, "
        strSQL = strSQL & " JG.PRINT_MOJI2, "
        strSQL = strSQL & " JG.PRINT_MOJI3, "
        strSQL = strSQL & " JG.KOZA_CD_1, "
        strSQL = strSQL & " JG.KOZA_CD_2, "
        strSQL = strSQL & " JG.KOZA_CD_3, "
        strSQL = strSQL & " JG.KOZA_CD_4, "
        ' The joins are LEFT JOINs, so an office whose account code has no matching M24_KOZA row
        ' is still returned. IsNull turns that missing name into an empty string, which
        ' SetToStruct can assign.
        strSQL = strSQL & " IsNull(KZ1.KOZA_NM, '') AS KOZA_NM_1, "
        strSQL = strSQL & " IsNull(KZ2.KOZA_NM, '') AS KOZA_NM_2, "
        strSQL = strSQL & " IsNull(KZ3.KOZA_NM, '') AS KOZA_NM_3, "
        strSQL = strSQL & " IsNull(KZ4.KOZA_NM, '') AS KOZA_NM_4, "
        strSQL = strSQL & " JG.TRK_YMD, "
        strSQL = strSQL & " JG.MNT_YMD, "
        strSQL = strSQL & " JG.INPMAN, "
        strSQL = strSQL & " JG.CNTER "
        strSQL = strSQL & "FROM "
        strSQL = strSQL & " M20_JIGYOUSYO AS JG "
        ' Each join also matches KAISYA_CD, so an account code is looked up only among the current
        ' company's accounts.
        strSQL = strSQL & "LEFT JOIN M24_KOZA AS KZ1 ON KZ1.KOZA_CD = JG.KOZA_CD_1 AND KZ1.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        strSQL = strSQL & "LEFT JOIN M24_KOZA AS KZ2 ON KZ2.KOZA_CD = JG.KOZA_CD_2 AND KZ2.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        strSQL = strSQL & "LEFT JOIN M24_KOZA AS KZ3 ON KZ3.KOZA_CD = JG.KOZA_CD_3 AND KZ3.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
        strSQL = strSQL & "LEFT JOIN M24_KOZA AS KZ4 ON KZ4.KOZA_CD = JG.KOZA_CD_4 AND KZ4.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

        With Me.m_Joken
            ' Each optional condition ends in AND, and the company condition always closes the
            ' chain. With every filter empty, the clause is just WHERE JG.KAISYA_CD = '...'.
            strSQL = strSQL & "WHERE "
            If (.CodeFrom <> "") Then
                ' With CodeFrom "001" and CodeTo "005", this line and the next give JG.JIGYOU_CD
                ' >= '001' AND JG.JIGYOU_CD <= '005', which are string comparisons on the code
                ' column.
                strSQL = strSQL & " JG.JIGYOU_CD >= '" & Com06.Com06_ForSql(.CodeFrom, False) & "' AND "
            End If
            If (.CodeTo <> "") Then
                strSQL = strSQL & " JG.JIGYOU_CD <= '" & Com06.Com06_ForSql(.CodeTo, False) & "' AND "
            End If

            If (.Cd_Not <> "") Then
                strSQL = strSQL & " JG.JIGYOU_CD <> '" & Com06.Com06_ForSql(.Cd_Not, False) & "' AND "
            End If

            If (.Nm_Like <> "") Then
                ' The value is wrapped in % on both sides, so Nm_Like "North" matches any name
                ' containing it anywhere.
                strSQL = strSQL & " JG.JIGYOU_NM Like '%" & Com06.Com06_ForSql(.Nm_Like, False) & "%' AND "
            End If

            If (.Rm_Like <> "") Then
                strSQL = strSQL & " JG.JIGYOU_RM Like '%" & Com06.Com06_ForSql(.Rm_Like, False) & "%' AND "
            End If

            ' The date bounds are compared as strings inside quotes, so the database converts them
            ' using its own date handling. The first bound of each pair is inclusive from below
            ' and the second inclusive from above.
            If Not (.TrkDate1 = "") Then
                strSQL = strSQL & " JG.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND "
            End If
            If Not (.TrkDate2 = "") Then
                strSQL = strSQL & " JG.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND "
            End If

            If Not (.MntDate1 = "") Then
                strSQL = strSQL & " JG.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND "
            End If
            If Not (.MntDate2 = "") Then
                strSQL = strSQL & " JG.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND "
            End If

            If (.Inpman <> "") Then
                strSQL = strSQL & " JG.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND "
            End If

            ' -1 is the only value that means no counter filter. Any other value, 0 included, adds
            ' an exact CNTER match.
            If (.Cnter <> -1) Then
                strSQL = strSQL & " JG.CNTER = " & .Cnter & " AND "
            End If

            strSQL = strSQL & " JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' Only 0 sorts ascending. Every other Junjo value gives descending code order.
            If (.Junjo = 0) Then
                strSQL = strSQL & "ORDER BY JG.JIGYOU_CD ASC "
            Else
                strSQL = strSQL & "ORDER BY JG.JIGYOU_CD DESC "
            End If
        End With

        Return strSQL

    End Function


    '===================================================================================
    '１件取得処理
    '===================================================================================
    Public Function GetOneJigyou(ByVal PI_Cd As String, ByRef PO_Data As OfficeRecord, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing

        ' Returns 0 when a row was read, 15 on Inv, and -255 on failure.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""
            ' PO_Data is reset first, so on Inv or failure the caller sees empty strings and CNTER
            ' -1, not old values.
            PO_Data.Initialize()

            ' This replaces the shared filter, and it is not restored afterwards. A later
            ' GetJigyou call on the same instance returns only this code unless the caller resets
            ' m_Joken.
            Me.m_Joken.Initialize()
            ' Setting both bounds to PI_Cd turns the range into an equality test. For "003" the
            ' clause is JIGYOU_CD >= '003' AND JIGYOU_CD <= '003'.
            Me.m_Joken.CodeFrom = PI_Cd
            Me.m_Joken.CodeTo = PI_Cd

            strSQL = ""
            strSQL = FncMakeSqlRead()

            dsData = New DataSet
            ComRtn = Db.ExecuteAdapter(strSQL, dsData, "")
            If ((ComRtn < 0)) Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If (ComRtn = Com01Def.Com01Err.Inv) Then
                intFncRtn = 15
                dsData.Dispose()
                dsData = Nothing
                Exit Try
            End If

            ' Only the first row is used. The code plus company filter is expected to match at
            ' most one row.
            Call SetToStruct(dsData.Tables(0).Rows(0), PO_Data)

            dsData.Dispose()
            dsData = Nothing

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intFncRtn
    End Function

    '===================================================================================
    'データ登録処理
    '===================================================================================
    Public Function FncInsert(ByRef PI_AddStruct As OfficeRecord, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim blnBegantra As Boolean = False
        Dim strSQL As String

        ' Returns 0 on success, -100 on a primary key clash, -115 on a lock error, and -255
        ' otherwise.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            ' With PI_CanCommit True this method owns the transaction: it begins, commits, or
            ' rolls back in Finally. With False it only runs the INSERT inside whatever
            ' transaction the caller has open on Db.
            If (PI_CanCommit) Then
                ComRtn = Db.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBegantra = True

            End If

            strSQL = ""
            strSQL = "INSERT INTO M20_JIGYOUSYO ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " JIGYOU_NM, "
            strSQL = strSQL & " JIGYOU_RM, "
            strSQL = strSQL & " PRINT_MOJI1, "
            strSQL = strSQL & " PRINT_MOJI2, "
            strSQL = strSQL & " PRINT_MOJI3, "
            strSQL = strSQL & " KOZA_CD_1, "
            strSQL = strSQL & " KOZA_CD_2, "
            strSQL = strSQL & " KOZA_CD_3, "
            strSQL = strSQL & " KOZA_CD_4, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN, "
            strSQL = strSQL & " CNTER "
            strSQL = strSQL & ") VALUES ("
            ' The VALUES entries must follow the column list above in order. The company code
            ' always comes from FK01.gstrKaiCd, not from the record.
            strSQL = strSQL & "'" & FK01.gstrKaiCd & "', "
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.Code, False) & "', "                  '事業所コード
            ' Text columns get the N prefix so the literal is sent as Unicode. Code columns are
            ' plain literals.
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "                 '事業所名
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.Remark, False) & "', "               '事業所略名
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.PRINT_MOJI1, False) & "', "          '表示文字1
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.PRINT_MOJI2, False) & "', "          '表示文字2
            strSQL = strSQL & "N'" & Com06.Com06_ForSql(PI_AddStruct.PRINT_MOJI3, False) & "', "          '表示文字3
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.AccountCode1, False) & "', "          '口座コード
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.AccountCode2, False) & "', "          '口座コード
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.AccountCode3, False) & "', "          '口座コード
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.AccountCode4, False) & "', "          '口座コード
            ' An empty RegisteredDate or UpdatedDate is replaced with the value from
            ' FK01.gcnnMain.GetSvrTime(False). A non-empty one is written as given, for example a
            ' string produced by SetToStruct.
            If (PI_AddStruct.RegisteredDate <> "") Then
                strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.RegisteredDate, False) & "', "    '登録年月日
            Else
                strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"         '登録年月日
            End If
            If (PI_AddStruct.UpdatedDate <> "") Then
                strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.UpdatedDate, False) & "', "       '更新年月日
            Else
                strSQL = strSQL & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"                     '更新年月日
            End If
            strSQL = strSQL & "'" & Com06.Com06_ForSql(PI_AddStruct.INPMAN, False) & "', "                '入力担当者
            ' New rows always start with counter 0, whatever PI_AddStruct.CNTER holds. FncUpdate
            ' raises it by one per update.
            strSQL = strSQL & "0 "                                                          'カウンタ
            strSQL = strSQL & ") "

            ComRtn = Db.RunSql(strSQL, 0)
            ' PrKeyErr means the code already exists for this company. It yields -100 so the
            ' caller can tell a duplicate from other failures.
            If (ComRtn = Com01Def.Com01Err.PrKeyErr) Then
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"       ''2007/09/06
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.Code & "])"
                intFncRtn = -100
                Exit Try
            End If
            ' Lock errors yield -115. Any other non-Ok result falls through to the next check and
            ' leaves -255.
            If (ComRtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.Code & "])"
                intFncRtn = -115
                Exit Try
            End If
            If (ComRtn <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "事業所マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.Code & "])"
                Exit Try
            End If

            ' Commit happens only after all result checks pass. Clearing blnBegantra keeps Finally
            ' from rolling back a committed transaction.
            If (PI_CanCommit) Then                         'ユーザーへのコミットの確認
                Db.Commit()
                blnBegantra = False
            End If

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            ' Rolls back only what this method began. On exceptions intFncRtn is still -255, so a
            ' thrown error also rolls back.
            If (intFncRtn <> 0 And PI_CanCommit = True And blnBegantra = True) Then
                Db.RollBack()
                blnBegantra = False
            End If
        End Try

        Return intFncRtn

    End Function

    '=====================================================================================
    '事業所マスタ更新処理
    '=====================================================================================
    Public Function FncUpdate(ByRef PI_UpdStruct As OfficeRecord, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim blnBegantra As Boolean = False
        Dim intRecCnt As Integer
        Dim strSQL As String

        ' Returns 0 on success. It passes through FncLockMyRec's -100, -150 or -255, and returns
        ' -115 on a lock error during the UPDATE, and -255 otherwise.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            If (PI_CanCommit) Then
                ComRtn = Db.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBegantra = True
            End If

            '===更新対象レコードをロック
            Dim intFncRtn2 As Integer
            ' The lock is taken after BeginTrans so it lasts until commit or rollback. The
            ' caller's CNTER is compared with the stored one. For example, a record read with
            ' CNTER 3 that someone else has since updated to 4 fails here with -100. If the record
            ' still has the Initialize value -1, the comparison is skipped.
            intFncRtn2 = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            If (intFncRtn2 <> 0) Then
                intFncRtn = intFncRtn2
                Exit Try
            End If

            strSQL = ""
            strSQL = "UPDATE M20_JIGYOUSYO SET "
            strSQL = strSQL & " JIGYOU_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "                  '事業所名
            strSQL = strSQL & " JIGYOU_RM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Remark, False) & "', "                '事業所略名
            strSQL = strSQL & " PRINT_MOJI1 = N'" & Com06.Com06_ForSql(PI_UpdStruct.PRINT_MOJI1, False) & "', "         '表示文字1
            strSQL = strSQL & " PRINT_MOJI2 = N'" & Com06.Com06_ForSql(PI_UpdStruct.PRINT_MOJI2, False) & "', "         '表示文字2
            strSQL = strSQL & " PRINT_MOJI3 = N'" & Com06.Com06_ForSql(PI_UpdStruct.PRINT_MOJI3, False) & "', "         '表示文字3
            strSQL = strSQL & " KOZA_CD_1 = '" & Com06.Com06_ForSql(PI_UpdStruct.AccountCode1, False) & "', "           '口座コード
            strSQL = strSQL & " KOZA_CD_2 = '" & Com06.Com06_ForSql(PI_UpdStruct.AccountCode2, False) & "', "           '口座コード
            strSQL = strSQL & " KOZA_CD_3 = '" & Com06.Com06_ForSql(PI_UpdStruct.AccountCode3, False) & "', "           '口座コード
            strSQL = strSQL & " KOZA_CD_4 = '" & Com06.Com06_ForSql(PI_UpdStruct.AccountCode4, False) & "', "           '口座コード
            ' An empty UpdatedDate falls back to the value from FK01.gcnnMain.GetSvrTime(False).
            ' RegisteredDate and the code are never changed by an update.
            If (PI_UpdStruct.UpdatedDate <> "") Then
                strSQL = strSQL & " MNT_YMD = '" & Com06.Com06_ForSql(PI_UpdStruct.UpdatedDate, False) & "', "          '更新年月日
            Else
                strSQL = strSQL & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"      '更新年月日
            End If
            strSQL = strSQL & " INPMAN = '" & Com06.Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', "                    '更新担当者
            ' The increment is done in SQL, so a row read with CNTER 3 is stored as 4. A caller
            ' that read 3 and tries to update again afterwards is rejected by FncLockMyRec.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " JIGYOU_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.Code, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' intRecCnt receives the affected-row count for the check below.
            ComRtn = Db.RunSql(strSQL, intRecCnt)
            If (ComRtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.Code & "])"
                intFncRtn = -115
                Exit Try
            End If
            If (ComRtn <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.Code & "])"
                Exit Try
            End If

            ' Anything other than exactly one updated row leaves -255, and Finally rolls back if
            ' this method began the transaction.
            If (intRecCnt <> 1) Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.Code & "])"
                Exit Try
            End If

            If (PI_CanCommit) Then
                Db.Commit()                        'ユーザーへのコミットの確認
                blnBegantra = False
            End If

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            If (intFncRtn <> 0 And PI_CanCommit = True And blnBegantra = True) Then
                Db.RollBack()
                blnBegantra = False
            End If
        End Try

        Return intFncRtn

    End Function

    '===================================================================================
    'データ削除処理
    '===================================================================================
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim blnBegantra As Boolean = False
        Dim intFncRtn2 As Integer
        Dim strSQL As String

        ' Returns 0 on success, -255 while the office is still referenced or on a failure, -150 if
        ' the row is already gone, and -115 on a lock error.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            ' The reference check runs before any transaction is opened. A referencing row makes
            ' FncDeleteCheck return -255, so this method stops here with that message and -255.
            intFncRtn2 = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If (intFncRtn2 < 0) Then
                Exit Try
            End If
            If (intFncRtn2 = 15) Then
                intFncRtn = -105
                Exit Try
            End If

            ' Transaction ownership follows PI_CanCommit exactly as in FncInsert.
            If (PI_CanCommit) Then
                ComRtn = Db.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnBegantra = True
            End If

            ' -1 skips the counter comparison: the delete needs only the row lock and the check
            ' that the row still exists.
            intFncRtn2 = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If (intFncRtn2 <> 0) Then
                intFncRtn = intFncRtn2
                Exit Try
            End If

            strSQL = ""
            strSQL = "DELETE FROM M20_JIGYOUSYO "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " JIGYOU_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' The affected-row count is not checked here, because FncLockMyRec has just confirmed
            ' the row exists and holds its lock.
            ComRtn = Db.RunSql(strSQL, 0)
            If (ComRtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                intFncRtn = -115
                Exit Try
            End If
            If (ComRtn <> Com01Def.Com01Err.Ok) Then
                PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                Exit Try
            End If

            If (PI_CanCommit) Then
                Db.Commit()                        'ユーザーへのコミットの確認
                blnBegantra = False
            End If

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            If (intFncRtn <> 0 And PI_CanCommit = True And blnBegantra = True) Then
                Db.RollBack()
                blnBegantra = False
            End If
        End Try

        Return intFncRtn

    End Function

    ''' <summary>
    ''' Selects CNTER for the office with an update lock. It returns 0 when the row exists and the
    ''' counter matches or is not checked (-1). It returns -100 on a counter mismatch, -150 when the
    ''' query result is Inv, and -255 on a lock error or any other failure. Callers must have a
    ''' transaction open for the lock to outlast the statement.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String _
                                              , Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing

        intFncRtn = -255
        Try

            PO_ErrMsg = ""

            strSQL = ""
            ' UPDLOCK is SQL Server's update lock. Another session trying to lock the same row
            ' waits or fails until this transaction ends, which is what makes the counter check
            ' and the following write a single step.
            strSQL = "SELECT CNTER FROM M20_JIGYOUSYO WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " JIGYOU_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            dsData = New DataSet
            ComRtn = Db.ExecuteAdapter(strSQL, dsData, "")
            Select Case (ComRtn)

                ' Lock errors keep the default -255, not the -115 that FncUpdate and FncDelete
                ' return for lock errors on their own statements.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' Rows(0) is read only on the Ok result and only when a counter was supplied.
                    If (PI_OldCnter <> -1) Then
                        If (CInt(dsData.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter) Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                            intFncRtn = -100
                            Exit Try
                        End If
                    End If

                ' Inv here means the SELECT found no row for the code, so the message reports it
                ' as deleted by another process.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    intFncRtn = -150
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            ' Reached only from the Ok case, since every other case exits the Try.
            dsData.Dispose()
            dsData = Nothing

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        Finally
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intFncRtn
    End Function

    '===================================================================================
    'データ削除可能チェック処理
    '===================================================================================
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim intFncRtn As Integer
        Dim ComRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing
        Dim Deletelist As typDelCheck     '削除チェックリスト構造体
        Dim Deletelists As New List(Of typDelCheck) '具体的なテーブル・コラムの設定
        ' Returns 0 only when every listed table yields Inv for the code. A found row or a query
        ' failure leaves -255 with a message naming the table.
        intFncRtn = -255

        Try

            PO_ErrMsg = ""

            '削除チェック用リストの設定
            Deletelist = New typDelCheck
            ' Each entry gives a table, its label for messages, and the column that holds the
            ' office code. Entries are checked in the order added, so the message names the first
            ' table in this order that still uses the code.
            Deletelist.SetValue("D01_MIT_HD", "見積データ", "JIGYOU_CD")                'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D06_JYU_HD", "受注データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D11_URI_HD", "売上データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D21_HTU_HD", "発注データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D31_SIR_HD", "仕入データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D41_NYUSYU_HD", "入出庫データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D61_PRD_HD", "生産データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D71_NYUKN_HD", "入金データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("D81_SHA_HD", "支払データ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M28_BUKA", "部課マスタ", "JIGYOU_CD")               'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M32_TOKSK", "得意先マスタ", "JIGYOU_CD")                      'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "JIGYOU_CD")                      'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M34_CHOKUSOSAKI", "直送先マスタ", "JIGYOU_CD")                   'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M42_SIRSK", "仕入先マスタ", "JIGYOU_CD")                       'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M50_SOUKO", "倉庫マスタ", "JIGYOU_CD")                        'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("M52_HIN", "商品マスタ", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R11_URINYUKN", "得意先売上入金累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R12_SEIQ", "得意先請求累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R14_URINYUKNMAE", "得意先前受累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R21_SIRSHA", "仕入先仕入支払累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R22_SIHA", "仕入先支払累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            Deletelist = New typDelCheck
            Deletelist.SetValue("R24_SIRSHAMAE", "得意先売上入金累計", "JIGYOU_CD")                          'V1.2
            Deletelists.Add(Deletelist)

            '各テーブルで削除対象のレコードがあるか検索
            For i As Integer = 0 To Deletelists.Count - 1
                strSQL = ""
                ' Every table is filtered on both the office code and KAISYA_CD, so references
                ' from other companies do not block a delete.
                strSQL = "SELECT " & Deletelists.Item(i).ColNm & " FROM " & Deletelists.Item(i).TableName & " WHERE " & Deletelists.Item(i).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' "
                strSQL = strSQL & " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                dsData = New DataSet
                ComRtn = Db.ExecuteAdapter(strSQL, dsData, "")

                ' Ok means at least one row references the code, and the loop stops at the first
                ' such table.
                If (ComRtn = Com01Def.Com01Err.Ok) Then
                    'データ有り
                    PO_ErrMsg = "この事業所は使用されているため削除できません(" & Deletelists.Item(i).TableLabel & "　事業所コード[" & PI_DelCd & "])"
                    Exit Try
                Else
                    ' Only Inv lets the loop continue to the next table. Any other result is
                    ' treated as a failed check.
                    If (ComRtn <> Com01Def.Com01Err.Inv) Then
                        'エラー
                        PO_ErrMsg = Deletelists.Item(i).TableLabel & "での使用チェックに失敗しました(事業所コード[" & PI_DelCd & "])"
                        Exit Try
                    End If
                End If

                ' On the exit paths above the last DataSet is not disposed here; this method has
                ' no Finally block.
                dsData.Dispose()
            Next

            intFncRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & objStackFrame.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                      & objStackFrame.GetMethod().Name
        End Try

        Return intFncRtn
    End Function

    '=====================================================================================
    '検索
    '=====================================================================================
    Public Structure OfficeRecord
        ''' <summary>
        ''' Holds one office row as read by SetToStruct and as passed to FncInsert and FncUpdate.
        ''' Dates are kept as formatted strings, not DateTime values.
        ''' </summary>
        Public Code As String
        Public Name As String
        Public Remark As String
        Public PRINT_MOJI1 As String
        Public PRINT_MOJI2 As String
        Public PRINT_MOJI3 As String
        Public AccountCode1 As String
        Public AccountCode2 As String
        Public AccountCode3 As String
        Public AccountCode4 As String
        Public AccountName1 As String
        Public AccountName2 As String
        Public AccountName3 As String
        Public AccountName4 As String
        Public RegisteredDate As String
        Public UpdatedDate As String
        Public INPMAN As String
        ''' <summary>
        ''' FncUpdate sends the counter read from the database to FncLockMyRec, so it must be kept
        ''' from GetOneJigyou or the list read. -1 turns the check off.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As MstDef.defKousin
        ''' <summary>
        ''' Sets all strings to empty, CNTER to -1 (no counter check) and KousinSiji to Skip.
        ''' GetOneJigyou and SetToStruct rely on this reset.
        ''' </summary>
        Public Sub Initialize()
            Me.Code = ""
            Me.Name = ""
            Me.Remark = ""
            Me.PRINT_MOJI1 = ""
            Me.PRINT_MOJI2 = ""
            Me.PRINT_MOJI3 = ""
            Me.AccountCode1 = ""
            Me.AccountCode2 = ""
            Me.AccountCode3 = ""
            Me.AccountCode4 = ""
            Me.AccountName1 = ""
            Me.AccountName2 = ""
            Me.AccountName3 = ""
            Me.AccountName4 = ""
            Me.RegisteredDate = ""
            Me.UpdatedDate = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' Search filter read by FncMakeSqlRead. Each String field adds a condition only when it is not
    ''' empty.
    ''' </summary>
    Public Structure gtypSearch
        Public CodeFrom As String
        Public CodeTo As String
        Public Cd_Not As String
        Public Nm_Like As String
        Public Rm_Like As String
        Public TrkDate1 As String
        Public TrkDate2 As String
        Public MntDate1 As String
        Public MntDate2 As String
        Public Inpman As String
        ''' <summary>
        ''' -1 means no filter here, matching the value Initialize sets.
        ''' </summary>
        Public Cnter As Integer
        ''' <summary>
        ''' 0 gives ascending code order, and any other value gives descending.
        ''' </summary>
        Public Junjo As Integer
        Public Sub Initialize()
            Me.CodeFrom = ""
            Me.CodeTo = ""
            Me.Cd_Not = ""
            Me.Nm_Like = ""
            Me.Rm_Like = ""
            Me.TrkDate1 = ""
            Me.TrkDate2 = ""
            Me.MntDate1 = ""
            Me.MntDate2 = ""
            Me.Inpman = ""
            Me.Cnter = -1
            Me.Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Shared between callers and methods: the constructor initializes it, callers may set it
    ''' before GetJigyou, and GetOneJigyou overwrites it.
    ''' </summary>
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' One entry of FncDeleteCheck's list: which table and column to search and which label to show
    ''' in the message.
    ''' </summary>
    Private Structure typDelCheck   '削除チェック用構造体
        Dim TableName As String         'テーブル名
        Dim TableLabel As String      '日本語表記名(エラーメッセージ用)
        Dim ColNm As String         'コラム名
        ''' <summary>
        ''' Fills all three fields at once, so each entry in the list is complete before it is
        ''' added.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            TableName = PI_tblNm
            TableLabel = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure


End Class
