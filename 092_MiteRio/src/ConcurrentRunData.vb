' Reads the program list in C12_PROGRAM and the lists of programs that must not run at the same
' time in C13_KINSI_PG, and rewrites one program's list, always for the company code in gstrKaiCd.
' Every method builds its SQL by concatenation, passing each string value through SqlEsc, and runs
' it on the shared connection gcnnMain. The three readers fill a DataSet the caller supplies,
' while Update_C13_KINSI_PG replaces one program's rows inside a transaction. Each method returns
' 0 on success or -255 on failure, with the reason left in PO_ErrMsg.
Option Strict On

Module ConcurrentRunData

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Each single quote is doubled so the value stays inside its quoted literal, for example
        ' AB'C becomes 'AB''C' in the statement.
        Return Replace(PI_Value, "'", "''")
    End Function

    '********************************************************************************
    'Ver.1.0.0
    '機能      : プログラムテーブルから読込
    'Arguments : PO_dsPg        ---  Output Param(DataSet)
    '          : PO_ErrMsg      ---  Output Param(String)   
    'Return    : 0              ---  Normal End
    '          : Except 0       ---  Error End     
    '--------------------------------------------------------------------------------
    '*******************************************************************************/
    Public Function Read_C12_PROGRAM(ByRef PO_dsPg As DataSet,
                                              ByRef PO_ErrMsg As String
                                              ) As Integer
        'Data acquisition buffer
        Dim strSel As New System.Text.StringBuilder

        Const FUNCTION_RETURN_ERROR As Integer = -255
        ' The result is preset to the error code, so every jump to LABEL_END returns -255 and only
        ' the success path sets 0.
        Read_C12_PROGRAM = FUNCTION_RETURN_ERROR

        Try
            'Initialize Output Param
            PO_ErrMsg = ""
            ' The caller must pass a DataSet, because the method only fills it and never creates
            ' one.
            If PO_dsPg Is Nothing Then PO_ErrMsg = "PO_dsPgがNothingです" : GoTo LABEL_END

            strSel.Length = 0
            ' DISTINCT removes duplicate name and ID pairs, and ordering by PG_ID gives the caller
            ' a stable list.
            strSel.Append("SELECT DISTINCT PG_NM, PG_ID FROM C12_PROGRAM ")
            strSel.Append("WHERE ")
            strSel.Append(" KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            strSel.Append("ORDER BY PG_ID ")
            ' Only a negative result counts as failure, so a query that returns zero rows still
            ' returns 0.
            If gcnnMain.ExecuteAdapter(strSel.ToString, PO_dsPg, "") < 0 Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました"
                GoTo LABEL_END
            End If

            Read_C12_PROGRAM = 0
            Exit Function

LABEL_END:
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace
            ' GetFrame(0) of a StackTrace built here is this method, so the message names this
            ' module and method rather than the frame that threw.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            Return FUNCTION_RETURN_ERROR
        End Try

    End Function

    '********************************************************************************
    'Ver.1.0.0
    '機能      : 同時稼働禁止テーブルを読込
    'Arguments : 
    '          : PO_ErrMsg      ---  Output Param(String)   
    'Return    : 0              ---  Normal End
    '          : Except 0       ---  Error End     
    '--------------------------------------------------------------------------------
    '*******************************************************************************/
    Public Function Read_C13_KINSI_PG(ByVal PI_PgId As String,
                                      ByRef PO_dsPg As DataSet,
                                      ByRef PO_ErrMsg As String
                                              ) As Integer
        'Data acquisition buffer
        Dim strSel As New System.Text.StringBuilder

        Const FUNCTION_RETURN_ERROR As Integer = -255
        Read_C13_KINSI_PG = FUNCTION_RETURN_ERROR

        Try
            'Initialize Output Param
            PO_ErrMsg = ""
            If PO_dsPg Is Nothing Then PO_ErrMsg = "PO_dsPgがNothingです" : GoTo LABEL_END
            ' An empty program ID is refused before any query is run.
            If PI_PgId = "" Then PO_ErrMsg = "PI_PgIdが指定されていません" : GoTo LABEL_END

            strSel.Length = 0
            strSel.Append("SELECT DISTINCT PG.PG_NM, PG.PG_ID, ")
            ' KINSI_FL is 1 when a C13 row links the given program to this one and 0 otherwise.
            ' For example, if B is forbidden while A runs, then with PI_PgId = A the row for B
            ' gets 1 and every other row gets 0.
            strSel.Append(" (CASE IsNull(KINSI.KINSI_PGID,'') WHEN '' THEN 0 ELSE 1 END) AS KINSI_FL ")
            strSel.Append("FROM C12_PROGRAM AS PG ")
            strSel.Append("LEFT JOIN C13_KINSI_PG AS KINSI ON  ")
            ' The PG_ID filter sits in the ON clause rather than in WHERE, so every program of the
            ' company is still returned, even one with no matching C13 row.
            strSel.Append(" KINSI.PG_ID = '" & SqlEsc(PI_PgId) & "' AND ")
            strSel.Append(" KINSI.KINSI_PGID = PG.PG_ID AND ")
            strSel.Append(" KINSI.KAISYA_CD = PG.KAISYA_CD ")
            strSel.Append("WHERE ")
            strSel.Append(" PG.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            strSel.Append("ORDER BY PG.PG_ID ")
            If gcnnMain.ExecuteAdapter(strSel.ToString, PO_dsPg, "") < 0 Then
                PO_ErrMsg = "プログラムテーブル、同時稼動制御テーブルの読み込みに失敗しました"
                GoTo LABEL_END
            End If

            Read_C13_KINSI_PG = 0
            Exit Function

LABEL_END:
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            Return FUNCTION_RETURN_ERROR
        End Try

    End Function

    '********************************************************************************
    'Ver.1.0.0
    '機能      : 同時稼働禁止テーブルを更新する
    'Arguments : 
    '          : PO_ErrMsg      ---  Output Param(String)   
    'Return    : 0              ---  Normal End
    '          : Except 0       ---  Error End     
    '--------------------------------------------------------------------------------
    '*******************************************************************************/
    Public Function Update_C13_KINSI_PG(ByVal PI_PgId As String,
                                        ByRef PI_KinsiPgId() As String,
                                        ByRef PO_ErrMsg As String) As Integer
        ' This flag is True only between a successful BeginTrans and Commit, and the Finally block
        ' uses it to decide whether to roll back.
        Dim bTransBtgn As Boolean   'Transaction Flag
        Dim dsWork As DataSet = Nothing
        Dim strSQL As New System.Text.StringBuilder

        Const FUNCTION_RETURN_ERROR As Integer = -255
        Update_C13_KINSI_PG = FUNCTION_RETURN_ERROR

        Try
            'Initialize Output Param
            PO_ErrMsg = ""

            'Transaction Open
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo LABEL_END
            Else
                bTransBtgn = True
            End If

            '禁止テーブルを排他する
            strSQL.Length = 0
            ' Selecting WITH (UPDLOCK) inside the transaction takes update locks on this program's
            ' existing rows before they are deleted and reinserted.
            strSQL.Append("SELECT CNTER FROM C13_KINSI_PG WITH (UPDLOCK) ")
            strSQL.Append(" WHERE ")
            strSQL.Append(" PG_ID = '" & SqlEsc(PI_PgId) & "' AND ")
            strSQL.Append(" KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            dsWork = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL.ToString, dsWork, "") < 0 Then
                PO_ErrMsg = "同時稼動禁止テーブルのロックに失敗しました。"
                GoTo LABEL_END
            End If

            ' The rows that were read are not used, because only the locks they took matter, so
            ' the DataSet is released at once.
            dsWork.Dispose()
            dsWork = Nothing

            '同時稼働禁止テーブルを削除
            strSQL.Length = 0
            ' The delete followed by the inserts replaces the whole list, so any ID left out of
            ' PI_KinsiPgId is removed for this program.
            strSQL.Append("DELETE FROM C13_KINSI_PG ")
            strSQL.Append(" WHERE ")
            strSQL.Append(" PG_ID = '" & SqlEsc(PI_PgId) & "' AND ")
            strSQL.Append(" KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "同時稼動禁止テーブルの削除に失敗しました"
                GoTo LABEL_END
            End If

            '指定カウントの分新規レコードを追加
            For i As Integer = 1 To UBound(PI_KinsiPgId)
                ' The loop starts at index 1, so element 0 of PI_KinsiPgId is never inserted. For
                ' example, {"", "B", "C"} inserts B and C, and an array whose UBound is 0 leaves
                ' the program with no rows at all.
                strSQL.Length = 0
                strSQL.Append("INSERT INTO C13_KINSI_PG ")
                strSQL.Append("(KAISYA_CD, PG_ID, KINSI_PGID,TRK_YMD, MNT_YMD, INPMAN) VALUES (")
                strSQL.Append("'" & SqlEsc(gstrKaiCd) & "', ")
                strSQL.Append("'" & SqlEsc(PI_PgId) & "', ")
                strSQL.Append("'" & SqlEsc(PI_KinsiPgId(i)) & "', ")
                strSQL.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
                strSQL.Append("'" & gcnnMain.GetSvrTime(False) & "', ")
                strSQL.Append("'" & SqlEsc(gstrInpMan) & "') ")
                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    ' The message names the forbidden program ID whose insert failed. The Finally
                    ' block then rolls back the delete and any earlier inserts.
                    PO_ErrMsg = "同時稼動禁止テーブルの追加に失敗しました(PG_ID=" & PI_KinsiPgId(i) & ")"
                    GoTo LABEL_END
                End If
            Next


            'Transaction Commit
            gcnnMain.Commit()
            ' Clearing the flag after Commit stops the Finally block from rolling back work that
            ' is already committed.
            bTransBtgn = False

            Update_C13_KINSI_PG = 0
            Exit Function

LABEL_END:
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            Return FUNCTION_RETURN_ERROR
        Finally
            ' Both a jump to LABEL_END and the Return in Catch leave the result nonzero, so either
            ' one rolls back an open transaction. If BeginTrans failed, the flag is False and no
            ' rollback is attempted.
            If Update_C13_KINSI_PG <> 0 And bTransBtgn Then
                gcnnMain.RollBack()
                bTransBtgn = False
            End If
            ' dsWork is still set here only when the lock query failed, because the success path
            ' has already disposed of it.
            If Not dsWork Is Nothing Then
                dsWork.Dispose()
                dsWork = Nothing
            End If
        End Try

    End Function

    '********************************************************************************
    'Ver.1.0.0
    '機能      : 同時稼働禁止テーブルを読込
    'Arguments : 
    '          : PO_ErrMsg      ---  Output Param(String)   
    'Return    : 0              ---  Normal End
    '          : Except 0       ---  Error End     
    '--------------------------------------------------------------------------------
    '*******************************************************************************/
    Public Function Read_C13_KINSI_PG_All(
                                      ByRef PO_dsPg As DataSet,
                                      ByRef PO_ErrMsg As String
                                      ) As Integer
        'Data acquisition buffer
        Dim strSel As New System.Text.StringBuilder

        Const FUNCTION_RETURN_ERROR As Integer = -255
        Read_C13_KINSI_PG_All = FUNCTION_RETURN_ERROR

        Try
            'Initialize Output Param
            PO_ErrMsg = ""
            If PO_dsPg Is Nothing Then PO_ErrMsg = "PO_dsPgがNothingです" : GoTo LABEL_END

            strSel.Length = 0
            strSel.Append("SELECT  ")
            strSel.Append(" KINSI.PG_ID, ")
            strSel.Append(" PG_NM.PG_NM, ")
            strSel.Append(" KINSI.KINSI_PGID, ")
            strSel.Append(" KINSI_PG_NM.PG_NM AS KINSI_PG_NM ")
            strSel.Append("FROM C13_KINSI_PG AS KINSI ")
            ' Both joins are INNER, so a C13 row is dropped when either its PG_ID or its
            ' KINSI_PGID has no C12_PROGRAM row for the same company.
            strSel.Append("INNER JOIN C12_PROGRAM AS PG_NM ON  ")
            strSel.Append(" PG_NM.PG_ID = KINSI.PG_ID AND ")
            strSel.Append(" PG_NM.KAISYA_CD = KINSI.KAISYA_CD ")
            strSel.Append("INNER JOIN C12_PROGRAM AS KINSI_PG_NM ON  ")
            strSel.Append(" KINSI_PG_NM.PG_ID = KINSI.KINSI_PGID AND ")
            strSel.Append(" KINSI_PG_NM.KAISYA_CD = KINSI.KAISYA_CD ")
            strSel.Append("WHERE ")
            strSel.Append(" KINSI.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            ' Rows are ordered by PG_ID only, so the order of forbidden programs within one PG_ID
            ' is whatever the database returns.
            strSel.Append("ORDER BY KINSI.PG_ID ")
            If gcnnMain.ExecuteAdapter(strSel.ToString, PO_dsPg, "") < 0 Then
                PO_ErrMsg = "プログラムテーブル、同時稼動制御テーブルの読み込みに失敗しました"
                GoTo LABEL_END
            End If

            Read_C13_KINSI_PG_All = 0
            Exit Function

LABEL_END:
            Exit Function

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            Return FUNCTION_RETURN_ERROR
        End Try

    End Function

End Module
