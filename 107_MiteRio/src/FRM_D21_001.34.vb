' Handles what happens after background jobs on this form finish, and starts other programs from
' it. After an update, mode and focus are restored, errors are shown, and the form may close
' itself. Other programs are started either as a master screen with a code, or to print the order
' just saved. Each start first registers the target program ID; after a successful start,
' bgwKick_NoWait polls the active-program table until that program appears. The shared state lives
' in m_BgKick_WithWait, m_BgKick_NoWait and m_BgKousin, so these members must run in the order
' their flags expect. The file also builds the title menu and routes its clicks.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports FKCom
Imports MiteRio.FKDef
Imports FKCom.FKConst
Imports FKCom.DB
Imports Microsoft.WindowsAzure.Storage

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region " Bg処理完了イベントハンドラー "

    ''' <summary>
    ''' Runs when a waited-for start finishes. A program ID that was registered but never started is
    ''' released here, so its slot is not left held. Any error is added to m_BgKick_WithWait.ErrMsg
    ''' rather than shown, and SubAfterKousinBtn then shows it.
    ''' </summary>
    Private Sub FRM_D21_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim strErrMsg As String = ""
        Dim bFocusDone As Boolean = False

        Try
            With m_BgKick_WithWait
                If .IsEntryOk Then
                    If Not .IsKickOk Then
                        ' Both flags are reset after release, so a later pass through this handler
                        ' cannot clear the same ID twice.
                        .IsKickOk = False
                        .IsEntryOk = False
                        Call FK01_FncClear_PGID(.TargetPgId, strErrMsg)
                        If strErrMsg <> "" Then
                            ' Messages are joined with a blank line between them, so earlier
                            ' errors stay in front of newer ones.
                            If .ErrMsg <> "" Then .ErrMsg &= vbNewLine & vbNewLine
                            .ErrMsg &= strErrMsg
                            strErrMsg = ""
                        End If
                    End If
                End If
            End With

            Select Case m_BgKick_WithWait.TaskType
            End Select
            Exit Sub
        Catch ex As Exception
            ' The message is built from the exception text plus the type and name of the method in
            ' frame 0, which is the current method. Every catch block in this file follows the
            ' same pattern.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg &= vbNewLine & vbNewLine
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If
            ' bFocusDone is never set to True in the shown code, so the after-update step always
            ' runs from here.
            If Not bFocusDone Then
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

#End Region

#Region " 更新後の処理 "

    ''' <summary>
    ''' Brings the form back after an update job, using the result and task type in m_BgKousin. Only
    ''' an OK result changes mode and focus. The Finally block then re-enables the form, sets focus,
    ''' shows the update errors and the start errors, and may open the data box or close the form.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim strErrMsg As String = ""

        Try
            ' A result other than OK matches no case, so control goes straight to Finally with the
            ' mode left unchanged.
            Select Case m_BgKousin.Result
                Case bgKousinResult.OK
                    ' AndAlso keeps the question from appearing unless every earlier condition
                    ' holds, so the delete offer appears only after a copy-add insert.
                    If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso _
                       m_bCopyAddExMode AndAlso _
                       m_BgKousin.Result = bgKousinResult.OK AndAlso _
                       MessageBox.Show( _
                            "複写元の伝票を削除しますか？" & vbNewLine & vbNewLine & _
                            "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbNewLine & _
                            "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                            C_GAMEN_NAME, _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        '複写元の伝票を削除モードで表示
                        Call SubModeQuickEdit_2(g_CopySetting.Old_DATA_NO, MyMode.Delete_2)
                        ' Exit Sub inside Try still runs the Finally block, so the form is
                        ' re-enabled, messages appear and auto-unload can still close it.
                        Exit Sub
                    End If

                    With m_BgKousin
                        Select Case .TaskType
                            Case bgKousinType.DataInsert
                                '追加モードに戻す
                                Call SubChangeMode(MyMode.Add_1)

                                ' OK carries the new slip's date forward and drops the active
                                ' data number.
                                If m_BgKousin.Result = bgKousinResult.OK Then
                                    '新規伝票日を更新
                                    m_KjnDate.DefaultDenYmd = m_HtuNew.DEN_YMD
                                    'アクティブDATA_NOリセット
                                    m_Target.HDATA_NO = 0
                                End If

                                ' Any numbering method other than manual entry gets the next order
                                ' number filled in, and focus moves to the next input field.
                                If m_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                                    '発注ﾟ番の自動採番を行っている

                                    If m_BgKousin.Result = bgKousinResult.OK Then
                                        '新しい発注書番号を発番
                                        With Me.txtHtuNo
                                            ' The next number is the saved number plus one: HTU_NO
                                            ' "1052" gives "1053". Text that is not numeric makes
                                            ' CInt throw, and the catch reports it. Modified is
                                            ' cleared so the filled-in value does not count as a
                                            ' user edit.
                                            .Text = CStr(CInt(m_HtuNew.HTU_NO) + 1)
                                            .Modified = False
                                        End With
                                    End If

                                    ' The order-acceptance number field gets focus only while it
                                    ' is in the tab order; otherwise focus goes to the supplier
                                    ' code field.
                                    If Me.txtJyuNo.TabStop = True Then
                                        .FocusCtl = Me.txtJyuNo
                                    Else
                                        .FocusCtl = Me.txtSirskCd
                                    End If

                                Else
                                    '手動
                                    .FocusCtl = Me.txtHtuNo
                                End If
                            Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_IkkatuZei
                                ' In the quick-edit auto-unload mode the mode is not changed and
                                ' no focus control is chosen.
                                If m_Mode <> MyMode.QuickEditWithAutoUnload Then
                                    Call SubChangeMode(MyMode.Edit_1)
                                    .FocusCtl = Me.txtHtuNo
                                End If
                            Case bgKousinType.DataDelete, bgKousinType.DataDelete_IkkatuZei
                                If m_Mode <> MyMode.QuickDeleteWithAutoUnload Then
                                    Call SubChangeMode(MyMode.Delete_1)
                                    .FocusCtl = Me.txtHtuNo
                                End If
                        End Select
                    End With

            End Select

            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            ' The form is brought to the front, shown and enabled first, because focus calls below
            ' cannot reach controls on a disabled form.
            Call FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            Try
                ' A grid cell stored in FocusRow takes priority over FocusCtl. Hiding the editor
                ' before focusing avoids the patchy redraw noted below.
                If m_BgKousin.FocusRow <> -1 Then
                    'これが無いとspd1が虫食い状態で描画される
                    Call HideEditor(False)

                    Me.spd1.Focus()
                    Call ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)

                ElseIf m_BgKousin.FocusCtl IsNot Nothing Then
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' FocusCtl is cleared so a later update cannot reuse a stale control. FocusRow is
                ' not reset here.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            ' Update errors get their own box first. Start errors and errors from this method are
            ' then merged, start errors first, into a second box.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show( _
                    m_BgKousin.ErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_WithWait.ErrMsg & vbNewLine & vbNewLine & strErrMsg
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If

            ' When the auto data box is on, a successful update that left the form in Edit_1 or
            ' Delete_1 replays an F4 press on the order-number field.
            If m_bAutoDenpyoBox Then
                If m_BgKousin.Result = bgKousinResult.OK Then
                    If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                        '即伝票データボックス
                        Call txtHtuNo_KeyDown(Me.txtHtuNo, New KeyEventArgs(Keys.F4))
                    End If
                End If
            End If

            ' Closing is the last step, so every message above has already been confirmed.
            If m_bAutoUnload Then
                Close()
            End If
        End Try
    End Sub

#End Region

#Region " 他画面 表示 "


    ''' <summary>
    ''' Starts another program without waiting for it. The steps are: busy check, reset of
    ''' m_BgKick_NoWait, disabling the form, building the command line, front check, registration,
    ''' process start, and finally the polling worker. The command line is the company code, input
    ''' person, terminal, terminal name, a 0 and the trimmed code, separated by spaces. For example,
    ''' PI_Cd " A01 " ends the line with "0 A01".
    ''' </summary>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        Dim strErrMsg As String = ""

        Dim intRet As Integer

        Dim strMstExeFullPath As String = ""
        Dim strMstCmdLine As String = ""
        Dim p_MstPgHandle As String = ""
        Dim p_MstExeName As String = ""

        Dim blnEntryOk As Boolean = False
        Dim blnKickOk As Boolean = False
        Dim blnNoErr As Boolean = False

        Try
            ' Leaving here keeps blnNoErr False, so Finally shows this message. At this point
            ' nothing has been registered yet.
            If Me.bgwKick_NoWait.IsBusy Then
                strErrMsg = "前回の起動処理が完了していません。しばらくしてから再度実行して下さい。"
                Exit Sub
            End If
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            ' On failure the Finally block re-enables the form. On success RunWorkerCompleted
            ' re-enables it, because the task type is Mst_NoWait.
            Me.Enabled = False

            '他画面(WebからVBへの変換)
            Call Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strMstExeFullPath)
            strMstCmdLine = gstrKaiCd & " " & gstrInpMan & " " & _
                            gstrTanmatu & " " & gstrTanmatuName & " " & _
                            CStr(0) & " " & PI_Cd.Trim

            '起動済みなら最前面へ
            intRet = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg)
            ' A nonzero return from CheckHyojiPG stops the start, and its message in strErrMsg is
            ' shown by Finally.
            If intRet <> 0 Then 'NG
                Exit Sub
            End If

            '起動して良いかをチェック
            Dim objKick As IntPtr
            objKick = Me.Handle
            Dim lngRet As Long = FK01_FncToTopGamen(objKick, strErrMsg)
            If lngRet < 0 Then
                Exit Sub
            End If

            ' A positive return means the ID is held elsewhere, so the message names the program
            ' that holds it. A negative return keeps the message from the call.
            intRet = FK01_FncEntry_PGID(PI_MstPgId, p_MstPgHandle, p_MstExeName, strErrMsg, False)
            If intRet <> 0 Then
                If intRet > 0 Then
                    strErrMsg = "他の端末で 『" & p_MstExeName & "』 が起動されているため、" & vbNewLine & _
                                "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' Set only after registration succeeds, so Finally knows that a failed start must
            ' release the ID.
            blnEntryOk = True

            '起動
            Dim objMstProc As Process
            ' Process.Start can return Nothing when no new process is created, and that case is
            ' reported as a failed start.
            objMstProc = Process.Start(strMstExeFullPath, strMstCmdLine)
            If objMstProc Is Nothing Then
                strErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            End If
            ' Dispose frees only this process object; the started program keeps running.
            objMstProc.Dispose()
            blnKickOk = True

            'バックグラウンドプロセス開始
            Me.bgwKick_NoWait.RunWorkerAsync()

            ' From here on Finally does nothing. The worker's completion handler re-enables the
            ' form.
            blnNoErr = True
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            If Not blnNoErr Then
                '起動してNG
                Dim r As Long
                r = FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show( _
                        strErrMsg, _
                        C_GAMEN_NAME, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
                End If

                ' The entry is released only when it was registered but the process did not start.
                ' After a successful start the registration is kept.
                If blnEntryOk Then
                    If Not blnKickOk Then
                        '起動エントリー解除
                        intRet = FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                        If intRet <> 0 Then
                            MessageBox.Show( _
                                strErrMsg, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                        End If
                    End If
                End If

            End If
        End Try
    End Sub

#End Region

#Region " 即時発注書（発注書出力） "

    ''' <summary>
    ''' Starts the print program for the order just saved. The program is chosen by m_nSokudenType,
    ''' and any value other than GaiLstHtu selects the order form. Unlike KickMstExe_NoWait, the
    ''' form is not disabled, so neither Finally nor RunWorkerCompleted re-enables it.
    ''' </summary>
    Private Sub Sokuden_NoWait()

        Dim strErrMsg As String = ""

        Dim intRet As Integer

        Dim p_PrnHandle As String = ""
        Dim p_PrnExeName As String = ""
        Dim blnEntryOk As Boolean = False
        Dim blnKickOk As Boolean = False
        Dim blnNoErr As Boolean = False

        Try
            If Me.bgwKick_NoWait.IsBusy Then
                strErrMsg = "前回の起動処理が完了していません。しばらくしてから再度実行して下さい。"
                Exit Sub
            End If
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Sokuden

                ' Target ID, name and executable are stored in m_BgKick_NoWait, because the
                ' polling worker reads TargetPgId from there.
                Select Case m_nSokudenType
                    Case enmSokudenType.GaiLstHtu
                        .TargetPgId = C_GAILST_HTU_PGID
                        .TargetPgNm = "海外文書(発注)"
                        .TargetExeNm = C_GAILST_HTU_EXENAME

                    Case Else 'enmSokudenType.ChuLst
                        .TargetPgId = C_CHULST_PGID
                        .TargetPgNm = "注文書"
                        .TargetExeNm = C_CHULST_EXENAME

                End Select
            End With

            '他画面(WebからVBへの変換)
            Call FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()

            Call Com05_PathBuild(gstrExeDirNm, m_BgKick_NoWait.TargetExeNm, m_BgKick_NoWait.ExeFullPath)
            ' The arguments are company, input person, terminal, terminal name, this window's
            ' handle as an integer, the fixed word 発注即伝 and the saved HDATA_NO. For example,
            ' HDATA_NO 345 ends the line with "発注即伝 345".
            m_BgKick_NoWait.ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & _
                                         gstrTanmatu & " " & gstrTanmatuName & " " & _
                                         CStr(CInt(Me.Handle)) & " " & _
                                         "発注即伝" & " " & _
                                         CStr(m_HtuNew.HDATA_NO)

            '起動済みなら最前面へ
            With m_BgKick_NoWait
                ' The third argument names the action as immediate issue of the target program. It
                ' is passed to CheckHyojiPG for its checks.
                intRet = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErrMsg)
            End With
            If intRet <> 0 Then 'NG
                Exit Sub
            End If

            '印刷の起動チェック
            intRet = FK01_FncEntry_PGID(m_BgKick_NoWait.TargetPgId, p_PrnHandle, p_PrnExeName, strErrMsg, False)
            If intRet <> 0 Then
                If intRet > 0 Then
                    strErrMsg = "他端末もしくは自端末で 『" & p_PrnExeName & "』 が起動されているため、" & vbNewLine & _
                                "この端末で 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
                End If
                ' For positive and negative failures alike, the message gets a note that the
                ' document can be issued later from the menu.
                strErrMsg = strErrMsg & vbNewLine & vbNewLine & _
                            "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
                Exit Sub
            End If
            blnEntryOk = True

            '印刷起動
            Dim objPrintProc As Process
            objPrintProc = Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine)
            If objPrintProc Is Nothing Then
                strErrMsg = "『" & m_BgKick_NoWait.TargetPgNm & "』の起動に失敗しました。"
                Exit Sub
            End If
            objPrintProc.Dispose()
            blnKickOk = True

            ' The operation log is written only after the print program has started. It records
            ' the order number currently in the text field.
            Call FK01_WriteOpeLog("発行", "注文書, 発注No: " & Me.txtHtuNo.Text)


            'バックグラウンドプロセス開始
            Me.bgwKick_NoWait.RunWorkerAsync()

            blnNoErr = True
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            If Not blnNoErr Then
                '起動してNG
                If strErrMsg <> "" Then
                    MessageBox.Show( _
                        strErrMsg, _
                        C_GAMEN_NAME, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
                End If
                If blnEntryOk Then
                    If Not blnKickOk Then
                        '印刷起動エントリー解除
                        intRet = FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strErrMsg)
                        If intRet <> 0 Then
                            MessageBox.Show( _
                                strErrMsg, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            End If
        End Try
    End Sub

#End Region

#Region " バックグラウンド処理 "

    ''' <summary>
    ''' Runs on the worker thread and waits for the started program to appear in the active-program
    ''' table. It checks every 100 ms through ReadPgHandle. e.Result is set to -255 first, so any
    ''' early exit is reported as a failure. Each "not found" read (15) raises the counter, and the
    ''' loop exits on the 501st one, roughly 50 seconds of sleep. That timeout still sets e.Result
    ''' to 0.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try
            Dim intReadRet As Integer
            Dim intNotFoundCnt As Integer = 0

            'はじめにエラーセット
            e.Result = -255

            'エラーメッセージクリア
            m_BgKick_NoWait.ErrMsg = ""

            '起動したPGが起動済PGテーブルに登録されるまで待つ
            Do
                Call Sleep(100)
                ' Any return other than 0 or 15 leaves the worker at once, with e.Result still
                ' -255 and the reason in ErrMsg.
                intReadRet = ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                If intReadRet = 0 Then
                    'レコード有り
                    Exit Do
                ElseIf intReadRet = 15 Then
                    'no_record
                    intNotFoundCnt += 1
                    If intNotFoundCnt > 500 Then
                        Exit Do
                    End If
                Else
                    'NG
                    Exit Sub
                End If
            Loop

            'OK
            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                                    sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                    sf.GetMethod.Name
        End Try
    End Sub
    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after polling. A nonzero result shows the worker's message, or a
    ''' general message if the worker left none.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            ' DoWork catches its own exceptions, so e.Result always holds the preset -255 or 0
            ' when it is read here.
            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            ' Only the master-screen path disabled the form, so only that task type re-enables it.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a row with a nonzero HWND exists for this program ID, terminal and company.
    ''' It returns 0 when ExecuteAdapter reports OK, 15 when it reports Inv, and -255 with a message
    ''' otherwise. A blank ID also returns -255. The DataSet is only used to run the query; its rows
    ''' are not read.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255
        Dim ds As DataSet = Nothing

        Try
            Dim strSQL As String
            Dim objRet As Com01Def.Com01Err

            PO_ErrMsg = ""
            ' The ID is trimmed first, so an ID made only of spaces counts as missing.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            strSQL = ""
            strSQL &= "SELECT HWND "
            strSQL &= "FROM C14_ACTIVE_PG "
            strSQL &= "WHERE "
            strSQL &= " HWND <> 0 AND "
            ' Single quotes are doubled inside each literal: an ID of A'B becomes 'A''B'.
            strSQL &= " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            objRet = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If objRet <> Com01Def.Com01Err.OK Then
                If objRet = Com01Def.Com01Err.Inv Then
                    intRet = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                ' Exit Try jumps through Finally, where the DataSet is disposed, and then to the
                ' Return with whatever intRet holds.
                Exit Try
            End If

            intRet = 0 '(OK)
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function

#End Region

#Region " 即時発注書（発注書出力）チェックボックス制御 "

    ''' <summary>
    ''' Resets the immediate-issue check box to hidden, disabled and unchecked, then shows it again
    ''' only for Add_2, Edit_2, quick edit with auto-unload or JyuDoujiHtu, and only with edit
    ''' permission. The label and the required permission depend on the supplier's foreign flag. For
    ''' example, in Delete_2 mode the box stays hidden.
    ''' </summary>
    Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            With Me.chkSokuden_Htu
                .Enabled = False
                .Visible = False
                .Checked = False

                If PI_Mode = MyMode.Add_2 OrElse _
                   PI_Mode = MyMode.Edit_2 OrElse _
                   PI_Mode = MyMode.QuickEditWithAutoUnload OrElse _
                   PI_Mode = MyMode.JyuDoujiHtu Then

                    If m_GamenKyoka.EditValue Then

                        ' Soto suppliers need the overseas-document permission. Other suppliers
                        ' also need CHU_PRN_FL to be nonzero and the order-form permission.
                        If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            '外国＝外注

                            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstHtu) Then
                                .Text = "海外文書（発注）"
                                .Enabled = True
                                .Visible = True
                                .Checked = False
                            End If

                        Else
                            '外国＝自社内

                            If m_Sirsk.CHU_PRN_FL <> 0 Then
                                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_ChuLst) Then
                                    .Text = "注文書"
                                    .Enabled = True
                                    .Visible = True
                                    .Checked = False
                                End If
                            End If
                        End If

                    End If
                End If
            End With

            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

#Region " タイトルメニュー "

    ''' <summary>
    ''' Adds this form's items after the shared title-menu setup. It then attaches
    ''' TitleMenuItem_Click to every top-level menu item and to its direct drop-down items,
    ''' including items created by FK01_SetTitleMenu.
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""

        Try

            Call FK01_SetTitleMenu(titleMenu)

            Dim toolMoveMae As New ToolStripMenuItem
            toolMoveMae.Text = "前伝票(&J)"
            titleMenu.Items.Add(toolMoveMae)

            Dim toolMoveAto As New ToolStripMenuItem
            toolMoveAto.Text = "後伝票(&K)"
            titleMenu.Items.Add(toolMoveAto)

            Dim toolOther As New ToolStripMenuItem
            toolOther.Text = "その他(&O)"
            titleMenu.Items.Add(toolOther)

            'その他
            Dim toolDispSaimu As New ToolStripMenuItem
            toolDispSaimu.Text = "仕入先債務情報を表示(&U)"
            toolOther.DropDownItems.Add(toolDispSaimu)

            Dim toolSetting As New ToolStripMenuItem
            toolSetting.Text = "伝票設定(&D)"
            toolOther.DropDownItems.Add(toolSetting)

            Dim toolFontSizeUp As New ToolStripMenuItem
            toolFontSizeUp.Text = "フォントサイズ大(&B)"
            toolOther.DropDownItems.Add(toolFontSizeUp)

            Dim toolFontSizeDown As New ToolStripMenuItem
            toolFontSizeDown.Text = "フォントサイズ小(&S)"
            toolOther.DropDownItems.Add(toolFontSizeDown)

            Dim toolSpdWidthClear As New ToolStripMenuItem
            toolSpdWidthClear.Text = "明細列幅クリア(&W)"
            toolOther.DropDownItems.Add(toolSpdWidthClear)

            Dim i As Integer
            Dim j As Integer

            ' Only one level of drop-down is wired, and entries that are not menu items are
            ' skipped. Each call adds the handlers again, so this must run once per menu.
            For i = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items.Item(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim toolItem As ToolStripMenuItem = CType(titleMenu.Items(i), ToolStripMenuItem)
                    For j = 0 To toolItem.DropDownItems.Count - 1
                        AddHandler toolItem.DropDownItems.Item(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Routes a menu click. A Tag is treated as a program ID and opened. Without a Tag, the exact
    ''' Text, accelerator included, selects the action, so a label changed in SetMyTitleMenu must
    ''' also be changed here. The top-level その他 item matches no case and does nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strErrMsg As String = ""
        Try
            Dim tStrip As ToolStripMenuItem
            tStrip = CType(sender, ToolStripMenuItem)

            If tStrip.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CType(tStrip.Tag, String))
                ' Sleeping on the UI thread keeps the wait cursor visible for one second while the
                ' opened program starts.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case tStrip.Text
                    Case "税処理区分変更(&Z)"
                        '未実装（現場のPC数が少ないため）

                    Case "仕入先債務情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor
                        Call GetSaimuInfo()
                        System.Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        ' The cell editor is closed and the active cell moved to the current row's
                        ' first configured field before the settings dialog opens.
                        Call HideEditor(True)
                        Me.spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
                        Dim objFrm As New FRM_D21_011
                        Dim dlgResult As DialogResult
                        dlgResult = objFrm.ShowDialog()
                        If dlgResult = Windows.Forms.DialogResult.OK Then
                            Call ChangeFromSettei_Hyoji()
                            ' After the settings change, the header panel is shrunk only while it
                            ' is visible and the form is in one of the three second-stage modes.
                            If Me.grpHd.Visible Then
                                If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2 Then
                                    Call ShrinkHeaderPanel(strErrMsg)
                                End If
                            End If
                            Call ChangeFromSettei_Kinou()
                        End If

                    Case "フォントサイズ大(&B)"
                        ' The new size is the current font size plus one point, so 9 becomes 10;
                        ' the smaller option subtracts one point.
                        Call ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        Call ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        Call SetspdWidthClear()

                    Case "前伝票(&J)"
                        ' MoveDenpyo receives 0 for the previous slip and 1 for the next slip.
                        Call MoveDenpyo(0)

                    Case "後伝票(&K)"
                        Call MoveDenpyo(1)

                End Select
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show( _
                    strErrMsg, _
                    C_GAMEN_NAME, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

End Class
