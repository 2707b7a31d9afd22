' Supports the main menu: an emergency shutdown routine, reading and clearing the terminal master
' C01_TANMATU and the running-program table C14_ACTIVE_PG, title label colours loaded from an INI
' file, and pruning of old operation logs. Every database step goes through the shared gcnnMain
' connection, and the clearing routines use the module-level gstrTanmatu terminal id. Each
' clearing function follows the same order: BeginTrans, one or more RunSql calls, Commit. It
' reports 0 on success, -20 when a lock persists, or -255 otherwise, and returns the text through
' PO_ErrMsg instead of showing it. SubAbortSys sets gblnAbortSys, clears the terminal records, and
' disposes the shared m_dsPg.
Option Strict Off
Option Explicit On
Imports System.Globalization

Public Module MDL_Menu_001
    ''' <summary>
    ''' Title for the warning boxes shown by SubAbortSys and FncRead_C14_ACTIVE_PG; the abort
    ''' message itself uses its own title.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    ''' <summary>
    ''' A value type, so assigning gusrRegInfo to another variable copies every field, and later
    ''' changes to the copy do not reach the global.
    ''' </summary>
    Public Structure typRegInfo
        Dim KaiCd As String
        Dim SetlYmd As String
        Dim SyoriYear As String
        Dim SyoriMonth As String
        Dim InpMan As String
        Dim OnDate As String
        Dim OnTime As String
        Dim Tanmatu As String
    End Structure

    Public gusrRegInfo As typRegInfo        'システムレジストリ情報
    ''' <summary>
    ''' Only SubAbortSys sets this, always to True, and nothing in this module resets it.
    ''' </summary>
    Public gblnAbortSys As Boolean          '緊急停止フラグ

    ''' <summary>
    ''' Disposed and set to Nothing by SubAbortSys, so a repeated abort finds Nothing and skips the
    ''' dispose.
    ''' </summary>
    Public m_dsPg As DataSet                '遷移先選択用のプログラム一覧データ

    '-------------------------------------------------------------------------------
    '　機能：緊急停止処理
    '　引数：PI_ErrMsg = エラーメッセージ
    '　備考：緊急停止処理（共通エラー処理）
    '-------------------------------------------------------------------------------
    Public Sub SubAbortSys(ByVal PI_ErrMsg As String)

        ' Passed to FK01_FncClear_PGID and overwritten by the Catch; whatever text it holds at the
        ' end is shown once in the Finally.
        Dim strMSG As String = ""

        Try
            '----- 緊急停止フラグをONにする 
            gblnAbortSys = True

            ' An empty message only suppresses the error box; the terminal cleanup below still
            ' runs.
            If (PI_ErrMsg <> "") Then
                MessageBox.Show(PI_ErrMsg & vbCrLf & vbCrLf & _
                                "システムを終了します", "ふくろう販売", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            '-----　端末マスタのレコードをクリア
            If (gstrTanmatu <> "") Then
                '-----　端末マスタのレコードをクリア（起動プログラムデータとアクティブプログラムリストビューのレコードもクリア）
                FK01_FncClear_PGID("", strMSG)
                '-----　端末マスタをクリア
                FncClear_C01_TANMATU(gstrTanmatu, "")

                '終了日と終了時刻をINIに記録する
                Com05_IniSet(gstrMyIniFullPath, "DATE_TIME", "OFF_DATE", CStr(Now.Year) & "/" & CStr(Now.Month) & "/" & CStr(Now.Day))
                ' Parts are not zero-padded, so 9 h 5 min 7 s is stored as 9:5:7, and the date
                ' likewise gets single-digit months and days.
                Com05_IniSet(gstrMyIniFullPath, "DATE_TIME", "OFF_TIME", CStr(Now.Hour) & ":" & CStr(Now.Minute) & ":" & CStr(Now.Second))

            End If

            '----- 遷移先選択用のプログラム一覧データセットのクリア
            If (m_dsPg IsNot Nothing) Then
                ' Dispose before dropping the reference so the dataset's resources are released,
                ' not only left unreferenced.
                m_dsPg.Dispose()
                m_dsPg = Nothing
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the text ends with the module's
            ' type name and "SubAbortSys".
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            ' Shows either a message left in strMSG by FK01_FncClear_PGID or one from the Catch,
            ' with the warning title rather than the error one.
            If (strMSG <> "") Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    'メニュー画面で端末マスタをクリア(メニュー画面から呼ばれる)
    Private Function FncClear_C01_TANMATU(ByVal PI_RisId As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim intRecCnt As Integer
        Dim blnTrnsStart As Boolean
        Dim ret As Com01Def.Com01Err
        Dim strSQL As String
        Dim lngRetryCnt As Integer                                                          'リトライカウンタ
        ' Stays -255 on any failure; becomes -20 only when the lock retries run out, and 0 only
        ' after a successful commit.
        Dim lngResult As Integer = -255

        PO_ErrMsg = ""

        Try
            blnTrnsStart = False
            ret = gcnnMain.BeginTrans
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            End If
            ' Set only after BeginTrans succeeds, so the Finally never rolls back a transaction
            ' that was not opened.
            blnTrnsStart = True

            '------------------------------------------------------------------------------
            '　端末マスタをクリア
            '------------------------------------------------------------------------------
            strSQL = ""
            strSQL = strSQL & "UPDATE"
            strSQL = strSQL & " C01_TANMATU "
            strSQL = strSQL & "SET"
            strSQL = strSQL & " ACTKBN = 0,"
            strSQL = strSQL & " TANID = ' ',"
            strSQL = strSQL & " NETBIOS = ' ',"
            strSQL = strSQL & " PG_ID = ' ',"
            strSQL = strSQL & " PG_NM = ' ',"
            strSQL = strSQL & " KAISYA_CD = ' ',"
            strSQL = strSQL & " KETDAY = ' ',"
            strSQL = strSQL & " INPMAN = ' ' "
            strSQL = strSQL & "WHERE"
            ' Both sides are trimmed so a space-padded RISID matches, and quotes are doubled for
            ' the literal: O'K becomes 'O''K'.
            strSQL = strSQL & " RTRIM(RISID) = '" & Replace(Trim(gstrTanmatu), "'", "''") & "'"

            '※リトライ３回
            lngRetryCnt = 0
            ' Up to three attempts with no pause between them: two LockErr results retry, and the
            ' third gives -20.
            Do While lngRetryCnt < 3

                ret = gcnnMain.RunSql(strSQL, intRecCnt)
                If ret = Com01Def.Com01Err.LockErr Then
                    lngRetryCnt = lngRetryCnt + 1
                    If lngRetryCnt < 3 Then
                        Continue Do
                    Else
                        lngResult = -20
                        PO_ErrMsg = "他の端末で処理中のため、端末マスタを更新できません。"
                        GoTo Exit_Function
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"
                    GoTo Exit_Function
                End If

                ' Exactly one row must change; zero rows (no record for this terminal) or several
                ' count as failure, and the Finally rolls the update back.
                If intRecCnt <> 1 Then
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"
                    GoTo Exit_Function
                End If

                ' Leaves the loop after the first attempt that was neither locked nor failed.
                Exit Do
            Loop

            '端末マスタの更新をする
            ret = gcnnMain.Commit
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                GoTo Exit_Function
            End If
            ' Cleared after commit so the Finally does not roll back committed work.
            blnTrnsStart = False

            '処理成功...
            lngResult = 0

            '------------------------------------------------------------------------------
            '　操作履歴ファイルへの書込み処理
            '------------------------------------------------------------------------------
            FK01_WriteOpeLog("IDクリア", "クリア端末ID: " & Trim(gstrTanmatu))

        Catch ex As Exception
            ' An exception after the commit, for example from the log write, leaves lngResult at 0
            ' but still fills PO_ErrMsg.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Checks only the flag; it is True only between a successful BeginTrans and Commit, so
            ' every failure path in that window rolls back.
            If (blnTrnsStart = True) Then
                gcnnMain.RollBack()
                blnTrnsStart = False
            End If
        End Try

' The GoTo jumps out of the Try, and VB runs the Finally (and its rollback) before reaching this
' label.
Exit_Function:        '＜＜＜処理終了＞＞＞
        FncClear_C01_TANMATU = lngResult

    End Function

    '端末マスタを読み込み
    Public Function FncRead_C01_TANMATU(ByRef PO_ds As DataSet, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim sql As New System.Text.StringBuilder()
        ' The caller learns the outcome from this code; PO_ds is filled, not replaced, so it must
        ' be created beforehand.
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            '-----　読込O/P先DataSetチェック 
            If (PO_ds Is Nothing) Then
                ' A Nothing dataset is rejected with -255 before any query is run.
                PO_ErrMsg = "取得先DataSetがNothingです"
                GoTo Exit_Function
            End If

            '自サーバーの場合は有効期限内の端末のみ取得する
            If (gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self) Then
                ' Invariant "yyyyMMdd" gives eight digits in date order, so the text comparison
                ' below orders days correctly against a limit stored in the same form.
                Dim sTime As String = gcnnMain.Get_JaoanStandartTime.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                'SQL文を作成
                sql.Length = 0
                sql.AppendLine("SELECT * FROM C01_TANMATU ")
                sql.AppendLine(" WHERE ")
                ' The test is inclusive: a terminal whose limit equals today's server date is
                ' still returned.
                sql.AppendLine("  '" & sTime & "' <= YUKO_LIMIT_YMD ")
                sql.AppendLine(" ORDER BY RISID")
                ret = gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "")
            Else
                '-----　抽出SQL文発行
                ret = gcnnMain.ExecuteAdapter("SELECT * FROM C01_TANMATU ORDER BY RISID", PO_ds, "")
            End If


            ' Only results below Ok are treated as failure; any other code falls through to
            ' success.
            Select Case ret
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "端末マスタの取得に失敗しました。"
                    GoTo Exit_Function
            End Select

            '処理成功...
            lngResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        End Try

' Reached both by the GoTo and by falling out of the Try, so the return code is set on every path.
Exit_Function:        '＜＜＜処理終了＞＞＞
        FncRead_C01_TANMATU = lngResult

    End Function

    '端末マスタを全てクリアする
    Public Function FncClear_C01_TANMATU_All(ByVal PI_RisId As String, _
                                             ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim sql As New System.Text.StringBuilder()
        Dim blnTrnsStart As Boolean = False
        ' Unlike the single-terminal clear, a lock that persists here leaves -255 rather than -20.
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            '-----　トランザクションの開始
            ret = gcnnMain.BeginTrans
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            End If
            ' Marks the open transaction so the Finally can roll back on any later failure.
            blnTrnsStart = True

            '端末マスタクリア
            sql.Length = 0
            sql.Append("UPDATE C01_TANMATU SET")
            sql.Append(" ACTKBN = 0,")
            sql.Append(" TANID = ' ',")
            sql.Append(" NETBIOS = ' ',")
            sql.Append(" PG_ID = ' ',")
            sql.Append(" PG_NM = ' ',")
            sql.Append(" KAISYA_CD = ' ',")
            sql.Append(" KETDAY = ' ',")
            sql.Append(" INPMAN = ' ' ")

            ' A blank PI_RisId gives no WHERE clause and clears every row; otherwise every row
            ' except the one for gstrTanmatu is cleared.
            If (Trim(PI_RisId) <> "") Then
                sql.Append("WHERE")
                ' The excluded id comes from gstrTanmatu, not from PI_RisId; PI_RisId only decides
                ' whether the clause is added.
                sql.Append(" RTRIM(RISID) <> '" & Replace(Trim(gstrTanmatu), "'", "''") & "'")
            End If

            '※リトライ３回
            Dim lngRetryCnt As Integer = 0
            ' The affected row count is not requested (0 is passed), so clearing no rows at all
            ' still counts as success.
            Do While lngRetryCnt < 3

                '更新SQL実行
                ret = gcnnMain.RunSql(sql.ToString, 0)
                If ret = Com01Def.Com01Err.LockErr Then
                    lngRetryCnt = lngRetryCnt + 1
                    If lngRetryCnt < 3 Then
                        Continue Do
                    Else
                        PO_ErrMsg = "他の端末で処理中のため、端末マスタを更新できません。"
                        GoTo Exit_Function
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"
                    GoTo Exit_Function
                End If

                Exit Do
            Loop

            '起動プログラムデータを消す
            sql.Length = 0
            ' Same rule as the update: with a blank PI_RisId all running-program rows are deleted,
            ' otherwise all but this terminal's.
            sql.Append("DELETE FROM C14_ACTIVE_PG ")

            If (Trim(PI_RisId) <> "") Then
                sql.Append("WHERE")
                ' TANID is compared without RTRIM, so a padded value equal to gstrTanmatu is not
                ' excluded.
                sql.Append(" TANID <> '" & Replace(Trim(gstrTanmatu), "'", "''") & "'")
            End If

            ' The counter is reused, so the delete gets its own three attempts.
            lngRetryCnt = 0
            Do While lngRetryCnt < 3

                '更新SQL実行
                ret = gcnnMain.RunSql(sql.ToString, 0)
                If ret = Com01Def.Com01Err.LockErr Then
                    lngRetryCnt = lngRetryCnt + 1
                    If lngRetryCnt < 3 Then
                        Continue Do
                    Else
                        PO_ErrMsg = "他の端末で処理中のため、起動PGﾃｰﾌﾞﾙを削除できません。"
                        GoTo Exit_Function
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "起動PGﾃｰﾌﾞﾙの削除に失敗しました。"
                    GoTo Exit_Function
                End If

                Exit Do
            Loop

            ' A failed Commit result or an exception from it both lead to the rollback.
            ret = gcnnMain.Commit
            ' Both statements succeed or fail together because they share the one transaction.
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                GoTo Exit_Function
            End If
            blnTrnsStart = False

            '処理成功...
            lngResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Rolls back only when the result is not success and the transaction is still open;
            ' after Commit the flag is False.
            If (lngResult <> 0) And (blnTrnsStart = True) Then
                gcnnMain.RollBack()
                blnTrnsStart = False
            End If
        End Try

Exit_Function:        '＜＜＜処理終了＞＞＞
        FncClear_C01_TANMATU_All = lngResult

    End Function

    '端末マスタの指定された１台をクリアする
    Public Function FncClear_C01_TANMATU_One(ByVal PI_RisId As String, _
                                             ByVal PI_OneRisId As String, _
                                             ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim sql As New System.Text.StringBuilder()
        Dim blnTrnsStart As Boolean = False
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            '-----　トランザクションの開始
            ret = gcnnMain.BeginTrans
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            End If
            blnTrnsStart = True

            sql.Length = 0
            sql.Append("UPDATE C01_TANMATU SET")
            sql.Append(" ACTKBN = 0,")
            sql.Append(" TANID = ' ',")
            sql.Append(" NETBIOS = ' ',")
            sql.Append(" PG_ID = ' ',")
            sql.Append(" PG_NM = ' ',")
            sql.Append(" KAISYA_CD = ' ',")
            sql.Append(" KETDAY = ' ',")
            sql.Append(" INPMAN = ' ' ")

            sql.Append("WHERE")
            ' Clears PI_OneRisId only when it differs from PI_RisId, so a terminal cannot clear
            ' its own record this way.
            sql.Append(" RTRIM(RISID) = '" & Replace(Trim(PI_OneRisId), "'", "''") & "' AND ")
            sql.Append(" RTRIM(RISID) <> '" & Replace(Trim(PI_RisId), "'", "''") & "'")

            '※リトライ３回
            Dim lngRetryCnt As Integer = 0
            Do While lngRetryCnt < 3
                ' The row count is not checked, so a call whose two ids match updates nothing yet
                ' still goes on to the delete and commit.
                ret = gcnnMain.RunSql(sql.ToString, 0)
                If ret = Com01Def.Com01Err.LockErr Then
                    lngRetryCnt = lngRetryCnt + 1
                    If lngRetryCnt < 3 Then
                        Continue Do
                    Else
                        ' Three consecutive LockErr results end the call with -20 and the Finally
                        ' rolls back.
                        lngResult = -20
                        PO_ErrMsg = "他の端末で処理中のため、端末マスタを更新できません。"

                        GoTo Exit_Function
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "端末マスタの更新に失敗しました。"

                    GoTo Exit_Function
                End If

                Exit Do
            Loop

            '起動プログラムデータを消す
            sql.Length = 0
            sql.Append("DELETE FROM C14_ACTIVE_PG ")

            sql.Append("WHERE")
            ' Removes every running-program row of the cleared terminal, for all companies; the id
            ' is trimmed but TANID itself is not.
            sql.Append(" TANID = '" & Replace(Trim(PI_OneRisId), "'", "''") & "'")

            lngRetryCnt = 0
            Do While lngRetryCnt < 3

                '更新SQL実行
                ret = gcnnMain.RunSql(sql.ToString, 0)
                If ret = Com01Def.Com01Err.LockErr Then
                    lngRetryCnt = lngRetryCnt + 1
                    If lngRetryCnt < 3 Then
                        Continue Do
                    Else
                        ' The same lock exhaustion on the delete also rolls back the earlier
                        ' update.
                        lngResult = -20
                        PO_ErrMsg = "他の端末で処理中のため、起動PGﾃｰﾌﾞﾙを削除できません。"
                        GoTo Exit_Function
                    End If
                ElseIf ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "起動PGﾃｰﾌﾞﾙの削除に失敗しました。"

                    GoTo Exit_Function
                End If

                Exit Do
            Loop

            ' One commit covers both the terminal update and the running-program delete.
            ret = gcnnMain.Commit
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                GoTo Exit_Function
            End If
            blnTrnsStart = False

            '処理成功...
            lngResult = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Rolls back on -20 as well as -255, since both leave lngResult non-zero.
            If (lngResult <> 0) And (blnTrnsStart = True) Then
                gcnnMain.RollBack()
                blnTrnsStart = False
            End If
        End Try

Exit_Function:        '＜＜＜処理終了＞＞＞
        FncClear_C01_TANMATU_One = lngResult

    End Function

    '実行中PG(C14_ACTIVE_PG)を取得
    Public Function FncRead_C14_ACTIVE_PG(ByVal PI_RisId As String, ByVal PI_KaiCd As String) As String()

        Dim sql As New System.Text.StringBuilder()
        Dim ds As DataSet = Nothing
        Dim strMSG As String = ""

        ' Returned unchanged on any failure before the ReDim, so callers get a single empty entry
        ' instead of Nothing.
        Dim strRet As String() = {""}

        Try

            '-----------------------------------------------------------------------
            '  実行中PG読込用SQL生成  
            '-----------------------------------------------------------------------
            'SELECT文
            sql.Length = 0
            sql.Append("SELECT ")
            ' IsNull turns NULL into '', so CStr below never sees DBNull.
            sql.Append(" IsNull(C14.PG_ID, '') AS PG_ID, ")
            sql.Append(" IsNull(C12.PG_NM, '') AS PG_NM ")
            'FROM文
            sql.Append("FROM ")
            sql.Append(" C14_ACTIVE_PG AS C14 ")

            'C12をLEFT JOINした上で使用する
            sql.Append(" LEFT JOIN C12_PROGRAM AS C12 ON ")
            sql.Append(" C12.PG_ID = C14.PG_ID AND C12.KAISYA_CD = C14.KAISYA_CD ")

            '抽出条件文
            sql.Append("WHERE ")
            ' PI_RisId and PI_KaiCd are used untrimmed here, unlike the clearing methods.
            sql.Append(" C14.TANID = '" & Replace(PI_RisId, "'", "''") & "' AND ")
            sql.Append(" C14.KAISYA_CD = '" & Replace(PI_KaiCd, "'", "''") & "' ")

            'プログラムIDによるソート
            sql.Append("ORDER BY C14.PG_ID")

            'データセット生成
            ds = New DataSet()

            'データセット作成の実行
            If gcnnMain.ExecuteAdapter(sql.ToString, ds, "") < 0 Then
                strMSG = "起動PGﾃｰﾌﾞﾙの読み込みに失敗しました。"
                GoTo Bye_Bye
            End If

            ' ReDim gives Count+1 slots; slot 0 stays blank, so 2 rows yield {"", "NameA(A01)",
            ' "NameB(B02)"}.
            ReDim strRet(ds.Tables(0).Rows.Count)
            strRet(0) = ""
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                strRet(i + 1) = CStr(ds.Tables(0).Rows(i)("PG_NM")) & "(" & CStr(ds.Tables(0).Rows(i)("PG_ID")) & ")"
            Next

            ' Leaving through GoTo still runs the Finally, which disposes the dataset after the
            ' array is built.
            GoTo Bye_Bye

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name
        Finally

            ' Runs on success and failure alike, so the dataset never outlives this call.
            If (ds IsNot Nothing) Then
                ds.Dispose()
                ds = Nothing
            End If

            ' Errors are shown here rather than returned; the caller only sees the array.
            If (strMSG <> "") Then
                '-----　エラーメッセージ表示 
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

Bye_Bye:
        Return strRet

    End Function


    '-------------------------------------------------------------------------------
    '　機能：起動PGデータのクリア
    '　引数：PI_TanmatuId  = 端末番号ID
    '       ：PI_PgId  = プログラムID
    '　戻値：0=正常終了, 15=削除件数が1件以外, -20=他端末使用中, -255=異常
    '　備考：
    '-------------------------------------------------------------------------------
    Public Function FncClear_C14_ACTIVE_PG(ByVal PI_TanmatuId As String, _
                                           ByVal PI_PgId As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        Dim ret As Com01Def.Com01Err
        Dim sql As New System.Text.StringBuilder()
        ' Because of this flag and the Finally condition below, a non-zero result after Commit
        ' causes no rollback.
        Dim blnTrnsStart As Boolean = False

        '処理失敗...
        Dim lngResult As Integer = -255


        '------------------------------------------------------------------------------
        '　起動プログラムデータの指定端末、指定プログラムIDをクリア
        '------------------------------------------------------------------------------

        Try

            PO_ErrMsg = ""

            '-----　引数チェック 
            If (PI_TanmatuId.Trim() = "") Then
                ' A Nothing argument makes .Trim() throw, and the Catch turns that into a -255
                ' result with the exception text.
                PO_ErrMsg = "端末IDを指定してください"
                GoTo Exit_Function
            End If

            If (PI_PgId.Trim() = "") Then
                PO_ErrMsg = "プログラムIDを指定してください"
                GoTo Exit_Function
            End If

            '-----　トランザクションの開始  
            ret = gcnnMain.BeginTrans
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"

                GoTo Exit_Function
            End If
            blnTrnsStart = True


            '------------------------------------------------------------------------------
            '　起動プログラムデータ削除用SQL生成
            '------------------------------------------------------------------------------
            sql.Length = 0
            sql.Append("DELETE  FROM C14_ACTIVE_PG ")
            '抽出条件文
            sql.Append("WHERE")
            sql.Append(" TANID = '" & Replace(Trim(PI_TanmatuId), "'", "''") & "' AND ")
            sql.Append(" PG_ID = '" & Replace(Trim(PI_PgId), "'", "''") & "' AND ")
            ' The company code comes from gstrKaiCd and is not trimmed.
            sql.Append(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            'PreparesSQLに渡すレコード件数
            Dim lngRecCnt As Integer = 0
            Dim lngRetryCnt As Integer

            ' There is no retry loop here; the first LockErr returns -20.
            lngRetryCnt = 0

            '更新SQL実行
            ret = gcnnMain.RunSql(sql.ToString, lngRecCnt)

            If ret = Com01Def.Com01Err.LockErr Then
                lngRetryCnt = lngRetryCnt + 1
                PO_ErrMsg = "他の端末で処理中のため、起動プログラムデータを削除できません。"
                lngResult = -20
                GoTo Exit_Function
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動プログラムデータの削除に失敗しました。"
                GoTo Exit_Function
            End If

            ' Zero or several deleted rows set 15, but the delete is still committed: 0 rows gives
            ' 15 with nothing removed.
            If lngRecCnt = 1 Then
                '------------------------------------------------------------------------------
                '   削除件数が1件：indexレコードを削除できている場合
                '------------------------------------------------------------------------------
                '       処理なし
            Else
                lngResult = 15
            End If

            '削除動作の確定処理
            ret = gcnnMain.Commit
            If ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                ' A failed commit overrides a pending 15, so the caller sees -255 and the Finally
                ' rolls back.
                lngResult = -255
                GoTo Exit_Function
            End If
            blnTrnsStart = False

            ' Only the untouched -255 becomes 0, so a 15 set above is returned as is.
            If (lngResult = -255) Then
                '処理成功...
                lngResult = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            If (lngResult <> 0) And (blnTrnsStart = True) Then
                gcnnMain.RollBack()
                blnTrnsStart = False
            End If
        End Try

Exit_Function:        '＜＜＜処理終了＞＞＞
        FncClear_C14_ACTIVE_PG = lngResult

    End Function

    '-------------------------------------------------------------------------------
    '　機能：タイトルラベルの色をINIファイルから呼び出してラベルに設定する
    '-------------------------------------------------------------------------------
    Public Sub SetTitleColor_FromIni(ByRef PO_Label As Label)

        Try

            Dim strFullPath As String = ""
            ' A return of 0 from Com05_PathBuild is treated as success; the file is looked up
            ' under gstrRegDirNm.
            If Com05_PathBuild(gstrRegDirNm, "FkHanbai.ini", strFullPath) = 0 Then
                Dim strWk As String

                strWk = ""
                Com05_IniGet(strFullPath, "FRM_COM01", "TitleColorBack", strWk)
                If strWk <> "" Then
                    ' FromHtml accepts forms like "#RRGGBB" or a colour name; an unreadable value
                    ' throws, is ignored, and leaves the back colour unchanged.
                    Try
                        '設定されている場合は、色変換してラベルへ設定
                        PO_Label.BackColor = ColorTranslator.FromHtml(strWk)
                    Catch ex As Exception
                    End Try
                End If

                ' Reset so that, if Com05_IniGet leaves the variable untouched, the back colour is
                ' not applied again as the fore colour.
                strWk = ""
                Com05_IniGet(strFullPath, "FRM_COM01", "TitleColorFore", strWk)
                If strWk <> "" Then
                    ' Handled separately, so a bad back colour does not stop the fore colour from
                    ' being set.
                    Try
                        PO_Label.ForeColor = ColorTranslator.FromHtml(strWk)
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As Exception
            'INIファイル用にこのルートを通る場合あるが、エラーログ未埋め込み
        End Try

    End Sub

    ''' <summary>
    ''' 操作ログ削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpeLog_Delete()
        Dim sql As New System.Text.StringBuilder()
        Dim saveMonth As String = ""

        Try
            'ログ保存月数の取得
            FK01_ReadUnyo_SaveLogMonth(saveMonth)

            '保存月数の設定が無い場合処理を抜ける
            If saveMonth = "" Then
                ' No retention setting means no deletion at all.
                Exit Sub
            End If

            'SQL生成
            sql.AppendLine("DELETE FROM C16_OPERATION_LOG ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("OPE_DATE < ")
            ' With saveMonth "6", rows whose OPE_DATE is earlier than six months before the server
            ' time are deleted; non-numeric text makes CInt throw, and the empty Catch swallows
            ' it.
            sql.AppendLine("(SELECT DATEADD (MONTH, -" & CInt(saveMonth) & ", '" & gcnnMain.GetSvrTime(False) & "' ))")
            'SQL実行(エラーでも処理は継続)
            gcnnMain.RunSql(sql.ToString, 0)

        Catch ex As Exception

        End Try

    End Sub

End Module
