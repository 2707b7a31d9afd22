' Launches separate executables from the order-entry form and handles the screen after those
' launches or a save have finished. Each launch routine registers a program ID in the
' active-program table and starts the exe with a command line built from the session globals. A
' BackgroundWorker then polls that table for the program's row, and its completion handler shows
' any collected error. AfterBgwKick and SubAfterKousinBtn use the m_BgKick_WithWait and m_BgKousin
' state objects after a waited launch or a save: they release leftover registrations, reset the
' screen mode, restore focus and merge error messages. SetMyTitleMenu builds the title menu and
' routes its items to one click handler.
Option Strict Off
Option Explicit On

Imports FK = MiteRio.FK01
Imports Common_Logic_VB.Com01_DB
Imports GrapeCity.Win.Editors.Fields.Behaviors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '################################################################################
    'フォーム上外（受注入力）
    '################################################################################

#Region "定数・変数・列挙体の定義"

    '変数・定数の定義
    ''' <summary>
    ''' The PG ID and exe name must refer to the same program. The ID is what gets registered and
    ''' polled, and the exe is what gets started.
    ''' </summary>
    Private Const C_JYULST_PGID As String = "DL02"
    Private Const C_JYULST_EXENAME As String = "FkHb_DL02.exe"

    ''' <summary>
    ''' Second ID/exe pair, used only by SokuDen_NOWait_Gai; the same pairing rule as above applies.
    ''' </summary>
    Private Const C_GAILST_JYU_PGID As String = "DL42"
    Private Const C_GAILST_JYU_EXENAME As String = "FkHb_DL42.exe"

#End Region

#Region "バックグラウンド処理（起動オンリー）関連"

    'バックグラウンド処理（終了待ち）の終了時に呼ばれる処理
    Private Sub FRM_D06_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim strErrMsg As String = ""
        ' Stays False unless DoujiHtu reports success, and only then does Finally skip
        ' SubAfterKousinBtn.
        Dim bDoujiHtuOK As Boolean = False

        Try

            '終了待ちバックグラウンド処理を行った後の画面クリア処理
            If (m_BgKick_WithWait.IsEntryOk = True) AndAlso (m_BgKick_WithWait.IsKickOk = False) Then
                ' The program ID was registered but the exe did not start, so the registration is
                ' released and both flags are reset, which keeps a later pass through this handler
                ' from clearing it a second time.
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False
                FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strErrMsg)
                ' Exit Sub inside Try skips only the DoujiHtu call below. Finally still runs, so
                ' the clear error is still appended to ErrMsg and SubAfterKousinBtn is still
                ' called.
                If m_BgKick_WithWait.TaskType = bgKickType.HtuInp Then
                    Exit Sub '同時入力待ちの場合、後の処理は省略
                Else
                    ' The clear error is moved into the shared ErrMsg now and strErrMsg is
                    ' emptied, so Finally does not append the same text again.
                    If strErrMsg <> "" Then
                        If m_BgKick_WithWait.ErrMsg <> "" Then
                            ' Messages are joined with a blank line between them, and the
                            ' separator is added only when ErrMsg already holds text.
                            m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                        End If
                        m_BgKick_WithWait.ErrMsg &= strErrMsg
                        strErrMsg = ""
                    End If
                End If
            End If

            ' DoujiHtu runs only for the simultaneous-input task type. Any other type goes
            ' straight to Finally with bDoujiHtuOK still False.
            Select Case m_BgKick_WithWait.TaskType
                Case bgKickType.HtuInp
                    '同時入力待ち
                    bDoujiHtuOK = DoujiHtu(strErrMsg)
            End Select

        Catch ex As Exception
            ' The error text is the exception message plus the declaring type and name of frame 0
            ' of a new StackTrace, which is this method itself. The other non-empty catches in
            ' this file build their text the same way.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If
            '同時入力が成功した場合、後の処理は省略
            If bDoujiHtuOK = False Then
                ' Finally runs after an Exit Sub or an exception too, so the screen reset happens
                ' in every case except a successful DoujiHtu.
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

    Private Sub SubAfterKousinBtn()

        ' Runs after a save has finished, driven by m_BgKousin. On Ok or Warikomi it puts the form
        ' back into the first step of the mode that matches the task, and it picks the control to
        ' focus. Finally then restores and re-enables the form, sets focus, shows the save errors
        ' and the kick errors, and may fire the auto slip-box step.
        Dim strErrMsg As String = ""

        Try

            Select Case m_BgKousin.Result
                ' Screen reset happens only for Ok or Warikomi (changed by another terminal). Any other result
                ' skips straight to Finally with the mode unchanged.
                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    '複写新規の時に、複写元の伝票削除
                    If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso _
                       m_bCopyAddExMode = True AndAlso _
                       m_BgKousin.Result = bgKousinResult.Ok Then
                        ' Asked only after a successful insert in copy-add mode. Choosing Yes
                        ' opens the copy source in delete mode and exits, and Finally still runs
                        ' to show and re-enable the form.
                        If MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf & _
                            "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf & _
                            "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                            C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            SubModeQuickEdit_2(MDL_Main.g_CopySetting.Old_JDATA_NO, MyMode.Delete_2)
                            Exit Sub
                        End If
                    End If

                    Select Case m_BgKousin.TaskType

                        Case bgKousinType.DataInsert
                            '新規モードに変更（初期化）
                            Call SubChangeMode(MyMode.Add_1)
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                '次伝票を採番しておく
                                m_KjnDate.DefaultDenYmd = m_JyuNew.DEN_YMD
                                m_Target.JDATA_NO = 0

                            End If
                            ' If numbering is not manual, a successful save pre-fills the next
                            ' order number; for example, a saved JYU_NO of "1024" gives "1025".
                            ' Modified is cleared so the value does not count as typed by the
                            ' user, and focus goes to txtMitNo. With manual numbering, focus goes
                            ' to txtJyuNo so the user can type the number.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    txtJyuNo.Text = CStr(CInt(m_JyuNew.JYU_NO) + 1)
                                    txtJyuNo.Modified = False
                                End If

                                m_BgKousin.FocusCtl = txtMitNo

                            Else
                                m_BgKousin.FocusCtl = txtJyuNo

                            End If

                        ' Update and delete both drop back to their first-step mode with focus on
                        ' the order number field.
                        Case bgKousinType.DataUpdate
                            '修正モードに変更（初期化）
                            Call SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtJyuNo
                        Case bgKousinType.DataDelete
                            '削除モードに変更（初期化）
                            Call SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtJyuNo
                    End Select
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' Finally also runs on the early exit after the copy-source question, so the form is
            ' brought forward, shown and re-enabled on that path as well.
            FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            ' Focus errors are swallowed so they cannot block the messages and the auto slip-box
            ' step below.
            Try
                ' A grid cell target takes priority over a control. A FocusRow of -1 means there
                ' is no cell, and the stored control is then focused only if it is enabled.
                If m_BgKousin.FocusRow <> -1 Then
                    Call HideEditor(False)
                    spd1.Focus()
                    Call ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If m_BgKousin.FocusCtl IsNot Nothing Then
                        If m_BgKousin.FocusCtl.Enabled = True Then
                            m_BgKousin.FocusCtl.Focus()
                        End If
                    End If
                End If

                ' Only FocusCtl is cleared here, so a stale control is not reused by the next
                ' save; FocusRow is left unchanged.
                m_BgKousin.FocusCtl = Nothing

            Catch ex As Exception
            End Try

            ' The save's own errors get a dialog of their own, shown before the kick and local
            ' errors.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Kick errors come first. For example, kick text "A" and local text "B" give "A", a
            ' blank line, then "B". If either one is empty, the other is shown alone.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            ElseIf m_BgKick_WithWait.ErrMsg <> "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & strErrMsg
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '自動伝票箱
            If m_bAutoDenpyoBox = True Then
                If m_BgKousin.Result = bgKousinResult.Ok Then
                    ' m_Mode is read after SubChangeMode, so only a successful update or delete
                    ' qualifies. The step passes a synthetic F4 KeyDown to txtJyuNo_KeyDown.
                    If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                        Call txtJyuNo_KeyDown(txtJyuNo, New KeyEventArgs(Keys.F4))
                    End If
                End If
            End If

        End Try

    End Sub

    'マスタ等の照会画面の起動
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        ' The launch runs in this order: disable the form, build the path and command line, check
        ' that the program may be shown, bring this form to the front, register the program ID,
        ' start the exe, then hand polling to bgwKick_NoWait. The three flags record how far it
        ' got, so Finally undoes exactly the steps that need undoing.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strExePath As String = ""
        Dim strCmd As String = ""
        Dim strTmpPgId As String = ""
        Dim strTmpPgNm As String = ""
        Dim bEntryOk As Boolean = False
        Dim bRunOk As Boolean = False
        Dim bBgWkRunOk As Boolean = False

        Try

            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            ' The form stays disabled until the worker completes. RunWorkerCompleted re-enables it
            ' because TaskType is Mst_NoWait, and Finally here re-enables it if the worker never
            ' started.
            Me.Enabled = False

            'マスタ等のフルパス編集
            Com05.Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strExePath)

            'マスタ等のコマンドライン編集
            strCmd = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CStr(0) & " " & PI_Cd.Trim

            'マスタ等の表示することが出来る状態か
            intRtn = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg)
            ' Any nonzero result aborts. The GoTo leaves the Try block, so Finally still runs,
            ' re-enables the form and shows the message that CheckHyojiPG wrote.
            If intRtn <> 0 Then
                GoTo exit_sub
            End If

            If FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then
                GoTo exit_sub
            End If

            'マスタ等が「起動中」で無いこと
            intRtn = FK01_FncEntry_PGID(PI_MstPgId, strTmpPgId, strTmpPgNm, strErrMsg, False)
            ' A positive result is reported as the program running on another terminal, named with
            ' the text the call returned. A negative result keeps whatever the call wrote to
            ' strErrMsg.
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strTmpPgNm & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                GoTo exit_sub
            End If
            ' From here on, a failure must release the registration. Finally does that when
            ' bEntryOk is set but bRunOk is not.
            bEntryOk = True

            'マスタ等の起動
            Dim mstProc As Process = System.Diagnostics.Process.Start(strExePath, strCmd)
            ' Process.Start returns Nothing when no new process was started, and that case is
            ' treated as a launch failure.
            If mstProc Is Nothing Then
                strErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                GoTo exit_sub
            End If
            ' Only the Process object is released here. The child program keeps running and is
            ' tracked through the active-program table instead.
            mstProc.Dispose()
            bRunOk = True

            ' Once the worker has started, re-enabling the form and reporting errors belong to
            ' bgwKick_NoWait_RunWorkerCompleted, so Finally skips its own cleanup.
            bgwKick_NoWait.RunWorkerAsync()
            bBgWkRunOk = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally

            If bBgWkRunOk = False Then

                FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If bEntryOk = True AndAlso bRunOk = False Then
                    'ＰＧ起動テーブルの登録解除（起動失敗時）
                    intRtn = FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                    If intRtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            End If

        End Try

' Target of the early GoTo exits, reached after Finally has already run.
exit_sub:

    End Sub

    '即時発行（起動オンリー）
    'クリアボタン押下後処理でも使用
    Private Sub SokuDen_NOWait()

        ' Uses the same register, start and poll sequence as KickMstExe_NoWait, but for the
        ' shipping-instruction program. This form's handle and the saved JDATA_NO go on the
        ' command line, and path and command line are kept in m_BgKick_NoWait. The form is never
        ' disabled, so nothing here re-enables it.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim bEntryOk As Boolean = False
        Dim bRunOk As Boolean = False
        Dim bBgWkRunOk As Boolean = False

        Try

            ' This routine shares m_BgKick_NoWait and bgwKick_NoWait with KickMstExe_NoWait, and
            ' Initialize wipes whatever the previous launch left in them. If that worker is still
            ' busy, RunWorkerAsync throws, and the Catch reports it.
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Sokuden
                .TargetPgId = C_JYULST_PGID '出荷指示書
                .TargetPgNm = "出荷指示書"
                .TargetExeNm = C_JYULST_EXENAME
            End With

            'この画面を最前面にしたままメニューに戻る
            FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()

            'マスタ等のフルパス編集
            Com05.Com05_PathBuild(gstrExeDirNm, m_BgKick_NoWait.TargetExeNm, m_BgKick_NoWait.ExeFullPath)

            'マスタ等のコマンドライン編集
            m_BgKick_NoWait.ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CStr(CInt(Me.Handle)) & " " & _
                "受注即伝 " & m_JyuNew.JDATA_NO

            'マスタ等の表示することが出来る状態か
            With m_BgKick_NoWait
                ' The third argument is the action name used in CheckHyojiPG's message. A nonzero
                ' result exits, and Finally shows that message.
                intRtn = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErrMsg)
            End With
            If intRtn <> 0 Then
                Exit Sub
            End If

            'マスタ等が「起動中」で無いこと
            intRtn = FK01_FncEntry_PGID(m_BgKick_NoWait.TargetPgId, s1, s2, strErrMsg, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strErrMsg = "他端末もしくは自端末で 『" & s2 & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
                End If
                ' Both branches get the hint to run the program later from the menu, including
                ' when the result is negative.
                strErrMsg &= vbCrLf & vbCrLf & _
                             "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
                Exit Sub
            End If

            bEntryOk = True

            'マスタ等の起動
            If System.Diagnostics.Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine) Is Nothing Then
                strErrMsg = "『" & m_BgKick_NoWait.TargetPgNm & "』の起動に失敗しました。"
                Exit Sub
            End If
            bRunOk = True

            ' The operation log is written only after the process has started.
            Call FK01_WriteOpeLog("発行", "出荷指示書, 受注No: " & txtJyuNo.Text)

            bgwKick_NoWait.RunWorkerAsync()
            bBgWkRunOk = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally

            ' Nothing is re-enabled here because this routine never disabled the form.
            If bBgWkRunOk = False Then
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If bEntryOk = True AndAlso bRunOk = False Then
                    'ＰＧ起動テーブルの登録解除（起動失敗時）
                    intRtn = FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strErrMsg)
                    If intRtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Polls ReadPgHandle every 100 ms on the worker thread. A return of 0 ends the wait with
    ''' Result 0. A return of 15 (no matching row) adds to the count, and after more than 500 misses
    ''' (about 50 s) the loop also ends with Result 0. Any other return, or an exception, leaves
    ''' Result at -255 with ErrMsg set.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try
            e.Result = -255 'エラー
            ' ErrMsg is written on this worker thread and read only in RunWorkerCompleted, after
            ' the worker has finished.
            m_BgKick_NoWait.ErrMsg = ""

            Dim WaitCount As Integer = 0
            Do
                Sleep(100) '0.1秒

                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0 'OK
                        Exit Do
                    Case 15 'NG
                        WaitCount += 1
                        If WaitCount > 500 Then 'F4押下後Entryされなかったことが50秒後に1回あると仮定
                            'PgIdがEntryされないということは、ＰＯ○○というコマンドを実行していないことを意味し、そのうちPGエラーも消えるので、
                            'とりあえず無視し、次のGamen_Closeに記した処理の「PgIdをClear」を実行させる
                            Exit Do
                        End If
                    Case Else 'それ以外
                        Exit Sub
                End Select

            Loop

            ' A timeout also ends here, so the completion handler shows no error for it.
            e.Result = 0 'OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork has ended. A nonzero Result shows the worker's ErrMsg, or
    ''' a generic message when ErrMsg is empty.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            If CInt(e.Result) <> 0 Then 'NG
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally

            ' Only KickMstExe_NoWait disables the form. SokuDen_NOWait sets Sokuden and leaves the
            ' form enabled.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '外系売上伝票起動
    Private Sub SokuDen_NOWait_Gai()

        ' Same as SokuDen_NOWait, but for the overseas-document program. It uses its own state
        ' object m_BgKick_NoWait_Gai and its own worker bgwKick_NoWait_Gai, so it does not share
        ' their state with the shipping-instruction launch.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim s1 As String = ""
        Dim s2 As String = ""
        Dim bEntryOk As Boolean = False
        Dim bRunOk As Boolean = False
        Dim bBgWkRunOk As Boolean = False

        Try

            With m_BgKick_NoWait_Gai
                .Initialize()
                .TaskType = bgKickType.Sokuden
                .TargetPgId = C_GAILST_JYU_PGID '海外文書（受注）
                .TargetPgNm = "海外文書(受注)"
                .TargetExeNm = C_GAILST_JYU_EXENAME
            End With

            'この画面を最前面にしたままメニューに戻る
            FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()

            'マスタ等のフルパス編集
            Com05.Com05_PathBuild(gstrExeDirNm, m_BgKick_NoWait_Gai.TargetExeNm, m_BgKick_NoWait_Gai.ExeFullPath)

            'マスタ等のコマンドライン編集
            m_BgKick_NoWait_Gai.ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CStr(CInt(Me.Handle)) & " " & _
                "受注即伝 " & m_JyuNew.JDATA_NO

            'マスタ等の表示することが出来る状態か
            With m_BgKick_NoWait_Gai
                ' A nonzero result exits, and Finally shows CheckHyojiPG's message.
                intRtn = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErrMsg)
            End With
            If intRtn <> 0 Then
                Exit Sub
            End If

            'マスタ等が「起動中」で無いこと
            intRtn = FK01_FncEntry_PGID(m_BgKick_NoWait_Gai.TargetPgId, s1, s2, strErrMsg, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strErrMsg = "他端末もしくは自端末で 『" & s2 & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & m_BgKick_NoWait_Gai.TargetPgNm & "』 を起動することはできません。"
                End If
                ' The later-from-the-menu hint is added for positive and negative results alike.
                strErrMsg &= vbCrLf & vbCrLf & _
                             "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait_Gai.TargetPgNm & "]で処理して下さい。"
                Exit Sub
            End If

            bEntryOk = True

            'マスタ等の起動
            If System.Diagnostics.Process.Start(m_BgKick_NoWait_Gai.ExeFullPath, m_BgKick_NoWait_Gai.ExeCmdLine) Is Nothing Then
                strErrMsg = "『" & m_BgKick_NoWait_Gai.TargetPgNm & "』の起動に失敗しました。"
                Exit Sub
            End If
            bRunOk = True

            Call FK01_WriteOpeLog("発行", "海外文書（受注）, 受注No: " & txtJyuNo.Text)

            bgwKick_NoWait_Gai.RunWorkerAsync()
            bBgWkRunOk = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally

            ' The form was never disabled, so Finally only reports errors and, if the entry
            ' succeeded but the start did not, releases the registration.
            If bBgWkRunOk = False Then
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If bEntryOk = True AndAlso bRunOk = False Then
                    'ＰＧ起動テーブルの登録解除（起動失敗時）
                    intRtn = FK01_FncClear_PGID(m_BgKick_NoWait_Gai.TargetPgId, strErrMsg)
                    If intRtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same 100 ms polling and 500-miss cutoff as bgwKick_NoWait_DoWork, checked against the
    ''' overseas-document program ID.
    ''' </summary>
    Private Sub bgwKick_NoWait_Gai_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait_Gai.DoWork
        Try
            e.Result = -255 'エラー
            m_BgKick_NoWait_Gai.ErrMsg = ""

            Dim WaitCount As Integer = 0
            Do
                Sleep(100) '0.1秒

                Select Case ReadPgHandle(m_BgKick_NoWait_Gai.TargetPgId, m_BgKick_NoWait_Gai.ErrMsg)
                    Case 0 'OK
                        Exit Do
                    Case 15 'NG
                        WaitCount += 1
                        If WaitCount > 500 Then 'F4押下後Entryされなかったことが50秒後に1回あると仮定
                            'PgIdがEntryされないということは、ＰＯ○○というコマンドを実行していないことを意味し、そのうちPGエラーも消えるので、
                            'とりあえず無視し、次のGamen_Closeに記した処理の「PgIdをClear」を実行させる
                            Exit Do
                        End If
                    Case Else 'それ以外
                        Exit Sub
                End Select
            Loop

            ' Reached on a found row and on the timeout alike.
            e.Result = 0 'OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            m_BgKick_NoWait_Gai.ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKick_NoWait_Gai_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait_Gai.ProgressChanged

    End Sub

    ''' <summary>
    ''' Reports failures of bgwKick_NoWait_Gai in the same way as bgwKick_NoWait_RunWorkerCompleted.
    ''' </summary>
    Private Sub bgwKick_NoWait_Gai_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait_Gai.RunWorkerCompleted

        Dim strErrMsg As String = ""
        Try
            If CInt(e.Result) <> 0 Then 'NG
                If m_BgKick_NoWait_Gai.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait_Gai.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' SokuDen_NOWait_Gai sets Sokuden and never disables the form.
            If m_BgKick_NoWait_Gai.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Queries the active-program table for a row with this program ID, terminal and company and a
    ''' nonzero HWND. The rows themselves are never read: success of ExecuteAdapter gives 0, its Inv
    ''' result gives 15, and any other failure gives -255 with a message.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        'PI_PgId     :プログラムID
        'PO_ErrMsg   :（戻）エラーメッセージ（エラー発生の場合）
        'ReadPgHandle:（戻）-255=エラー, 0=OK, 15=該当レコードが無い

        ReadPgHandle = -255 'エラー

        Dim READds As DataSet = Nothing
        Dim strSQL As String = ""
        Dim ComErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ' Trimming first means a blank or whitespace-only ID is rejected with -255 before any
            ' query runs.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo exit_function
            End If

            '起動PGテーブルから該当レコードを読む
            strSQL = ""
            strSQL &= "SELECT HWND "
            strSQL &= "FROM C14_ACTIVE_PG "
            strSQL &= "WHERE "
            ' A registered row whose HWND is still 0 counts as not found, so the pollers keep
            ' waiting until the row has a nonzero handle.
            strSQL &= " HWND <> 0 AND "
            ' Each value has its single quotes doubled before it is placed in the literal; for
            ' example, O'X becomes 'O''X'.
            strSQL &= " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            READds = New DataSet
            ComErr = gcnnMain.ExecuteAdapter(strSQL, READds, "")
            If ComErr <> Com01Def.Com01Err.OK Then
                If ComErr = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15 '該当レコードが無い
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                GoTo exit_function
            End If

            ReadPgHandle = 0 'OK

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally
            ' Errors during disposal are ignored so they cannot replace the return value or the
            ' message set above.
            Try
                If READds IsNot Nothing Then
                    READds.Dispose()
                    READds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

exit_function:

    End Function

#End Region

    ''' <summary>
    ''' Builds the title menu. After FK01_SetTitleMenu has prepared titleMenu, previous-slip and
    ''' next-slip items and an Other submenu with six entries are appended, and the &amp; in each
    ''' caption sets its Alt access key.
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""

        Try

            FK01_SetTitleMenu(titleMenu)

            '伝票
            Dim menuDenpyoO As New ToolStripMenuItem()
            menuDenpyoO.Text = "前伝票(&J)"
            titleMenu.Items.Add(menuDenpyoO)
            Dim menuDenpyoT As New ToolStripMenuItem()
            menuDenpyoT.Text = "後伝票(&K)"
            titleMenu.Items.Add(menuDenpyoT)

            'その他
            Dim menuSonota As New ToolStripMenuItem()
            menuSonota.Text = "その他(&O)"
            titleMenu.Items.Add(menuSonota)
            Dim menuChgZeiKbn As New ToolStripMenuItem()
            menuChgZeiKbn.Text = "税処理区分変更(&Z)"
            menuSonota.DropDownItems.Add(menuChgZeiKbn)
            Dim menuTokui As New ToolStripMenuItem()
            menuTokui.Text = "得意先債権情報を表示(&U)"
            menuSonota.DropDownItems.Add(menuTokui)

            Dim menuDenpyouSetting As New ToolStripMenuItem()
            menuDenpyouSetting.Text = "伝票設定(&D)"
            menuSonota.DropDownItems.Add(menuDenpyouSetting)

            Dim menuLargeFont As New ToolStripMenuItem()
            menuLargeFont.Text = "フォントサイズ大(&B)"
            menuSonota.DropDownItems.Add(menuLargeFont)

            Dim menuSmallFont As New ToolStripMenuItem()
            menuSmallFont.Text = "フォントサイズ小(&S)"
            menuSonota.DropDownItems.Add(menuSmallFont)

            Dim menuColClear As New ToolStripMenuItem()
            menuColClear.Text = "明細列幅クリア(&W)"
            menuSonota.DropDownItems.Add(menuColClear)
            'メニュー項目のクリックイベント追加
            For i As Integer = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    For j As Integer = 0 To CType(titleMenu.Items(i), ToolStripMenuItem).DropDownItems.Count - 1
                        AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod().Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME,
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

End Class
