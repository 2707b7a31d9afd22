' Runs the deposit slip save on a BackgroundWorker inside one database transaction, then may
' launch the individual deposit reconciliation program and, one at a time, the payment input
' program for further m_DoujiSousai entries. Each launch runs on a second worker that waits for
' the child process to exit. State passes through the shared m_BgKousin and m_BgKick_WithWait
' structures: the DoWork handlers fill in results, messages and flags, and the AfterBgwKousin and
' AfterBgwKick handlers read them to choose the next launch. When a handler starts no further
' process, it calls SubAfterKousinBtn, which resets the screen, shows the gathered messages and
' may close the form.
Option Strict Off
Option Explicit On
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001
#Region "バックグラウンド更新処理関連"
    ''' <summary>
    ''' Executes the task chosen by m_BgKousin.TaskType between BeginTrans and Commit. bTrn is True
    ''' only from a successful BeginTrans until the Commit, so every Exit Sub and exception in
    ''' between makes the Finally block roll back. Return codes -150 and -100 from the data layer
    ''' map to Warikomi and any other nonzero code maps to Err; the messages are left in m_BgKousin
    ''' for the UI-side handler.
    ''' </summary>
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        Dim nRet As Integer
        Dim bTrn As Boolean = False

        Try
            ' A nonzero result means no transaction is open, so the sub leaves without setting
            ' bTrn and nothing is rolled back.
            nRet = FK01.gcnnMain.BeginTrans
            If nRet <> 0 Then
                m_BgKousin.Result = bgKousinResult.Err
                m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If
            bTrn = True

            '入金データを登録する
            Select Case m_BgKousin.TaskType
                Case bgKousinType.DataInsert
                    ' SaiWrnMsg is filled ByRef and is shown by AfterBgwKousin before the result
                    ' is checked, so a warning appears whether or not the save succeeded.
                    nRet = _depositData.InsertOneDenpyo(m_NykNew, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                    If nRet = -150 Or nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    '----------------------------------------------------------------------------
                    'データ挿入成功時の伝票No表示用のメッセージを構成
                    '----------------------------------------------------------------------------
                    m_BgKousin.Result = bgKousinResult.Ok
                    ' The slip-number message is built only when the first Kinou_ItemValue setting
                    ' is on; an empty DenNoMsg suppresses that dialog in AfterBgwKousin.
                    If MDL_Main.g_Settei.Kinou_ItemValue(0) Then
                        m_BgKousin.DenNoMsg = "伝票No[" & m_NykNew.DEN_NO & "]で登録しました。"
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If
                    '-----------------------------------------------------------------------------------------------------------------
                    '売上データから登録する入金の場合は、売上確定に入金伝票キーを登録する(入金伝票明細同様入金確定時更新)
                    '-----------------------------------------------------------------------------------------------------------------
                    If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                        With m_NykNew
                            ' For a customer flagged Soto, Delete_D16_URI_KESI for this deposit's
                            ' DATA_NO runs before the insert loop, so the link rows are written
                            ' again from the current g_UriDenSelect.SelLst; with an empty SelLst
                            ' the loop does nothing.
                            nRet = _depositData.Delete_D16_URI_KESI(.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg)
                        End With
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                        Dim idx As Integer
                        For idx = 0 To MDL_Main.g_UriDenSelect.SelLst.Count - 1
                            With MDL_Main.g_UriDenSelect.SelLst.Item(idx)
                                ' Each selected sales header is locked with its CNTER before its
                                ' link row is inserted. Here -150 or -100 is reported as Warikomi,
                                ' as in the slip save, and any failure exits mid-loop so that the
                                ' Finally rollback also covers rows inserted earlier in this
                                ' transaction.
                                nRet = _depositData.Lock_D11_URI_HD(m_NykNew.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg, .CNTER)
                            End With
                            If nRet = -150 Or nRet = -100 Then
                                m_BgKousin.Result = bgKousinResult.Warikomi
                                Exit Sub
                            ElseIf nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                            ' Pairs the selected slip's DATA_NO with m_NykNew.DATA_NO and stamps
                            ' m_BgKousin.MntYmd.
                            nRet = _depositData.Insert_D16_URI_KESI(m_NykNew.KAISYA_CD, MDL_Main.g_UriDenSelect.SelLst.Item(idx).DATA_NO, _
                                                                m_NykNew.DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                        Next idx
                    End If
                ' Same insert as DataInsert but without the slip-number message or link rows.
                ' m_bAutoUnload is set on both success and Warikomi, so SubAfterKousinBtn closes
                ' the form at its end.
                Case bgKousinType.DataInsert_DoujiSousai   '同時相殺の場合
                    nRet = _depositData.InsertOneDenpyo(m_NykNew, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
                    If nRet = -150 Or nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        m_bAutoUnload = True

                        ' On Warikomi the data-layer message is extended with instructions to
                        ' enter the deposit later from the menu after the payment input screen
                        ' closes, because this form will close itself.
                        m_BgKousin.ErrMsg += vbCrLf & vbCrLf & "この得意先に対する入金入力を行うには、" & vbCrLf & _
                                            "支払入力画面の終了後に、メニューから入金入力を開き、" & vbCrLf & _
                                            "入金入力の新規登録で、得意先コードを入力して下さい。"
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    m_BgKousin.Result = bgKousinResult.Ok
                    m_bAutoUnload = True
                Case bgKousinType.DataUpdate
                    ' Update uses the same result mapping; on success the Soto link rows below are
                    ' rebuilt exactly as in the insert branch.
                    nRet = _depositData.UpdateOneDenpyo(m_NykNew, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg)
                    If nRet = -150 Or nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If
                    '----------------------------------------------------------------------------
                    '売上データから登録する入金の場合は、売上確定に入金伝票キーを登録する(入金伝票明細同様入金確定時更新)
                    '----------------------------------------------------------------------------
                    If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                        With m_NykNew
                            nRet = _depositData.Delete_D16_URI_KESI(.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg)
                        End With
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                        Dim idx As Integer
                        For idx = 0 To MDL_Main.g_UriDenSelect.SelLst.Count - 1
                            With MDL_Main.g_UriDenSelect.SelLst.Item(idx)
                                nRet = _depositData.Lock_D11_URI_HD(m_NykNew.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg, .CNTER)
                            End With
                            If nRet = -150 Or nRet = -100 Then
                                m_BgKousin.Result = bgKousinResult.Warikomi
                                Exit Sub
                            ElseIf nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                            nRet = _depositData.Insert_D16_URI_KESI(m_NykNew.KAISYA_CD, MDL_Main.g_UriDenSelect.SelLst.Item(idx).DATA_NO, _
                                                                m_NykNew.DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                        Next idx
                    End If
                Case bgKousinType.DataDelete
                    ' Delete works on m_NykOld rather than m_NykNew and does not touch the D16
                    ' link rows in this method.
                    nRet = _depositData.DeleteOneDenpyo(m_NykOld, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg)
                    If nRet = -150 Or nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If
            End Select

            '全てOKであればコミットする
            FK01.gcnnMain.Commit()
            ' Clearing bTrn after Commit keeps the Finally block from rolling back a committed
            ' transaction.
            bTrn = False
        Catch ex As Exception
            ' The message records the exception text plus the class and method of frame 0, which
            ' is this handler; Result Err makes the UI-side handler stop the chain.
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            m_BgKousin.ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                stFrame.GetMethod.Name
            m_BgKousin.Result = bgKousinResult.Err
            Exit Sub
        Finally
            If bTrn Then
                ' Rollback runs for every early exit after BeginTrans, including the Warikomi and
                ' Err results set above.
                FK01.gcnnMain.RollBack()
                bTrn = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Nothing reports progress, so this handler is empty.
    ''' </summary>
    Private Sub bgwKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' Raising AfterBgwKousin from the completion event moves the follow-up work to
        ' FRM_D06_001_AfterBgwKousin.
        RaiseEvent_AfterBgwKousin()
    End Sub

    ''' <summary>
    ''' Decides what follows a save. It shows the warning and slip-number dialogs, then calls
    ''' DoujiKesi and, if that started no child process, DoujiSousai. bHandling True means a
    ''' launcher worker is running and will continue the chain through AfterBgwKick, so
    ''' SubAfterKousinBtn must not run yet. Every other path, including a failed save, ends in the
    ''' Finally block's call to it, and errors from both launches are joined with a blank line into
    ''' m_BgKick_WithWait.ErrMsg.
    ''' </summary>
    Private Sub FRM_D06_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim strTmpErrMsg As String = ""
        Dim bHandling As Boolean = False

        Try
            '更新時のワーニングメッセージを表示
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            '登録に失敗した場合の処理
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                ' A failed or interrupted save that has no message gets a generic one, which
                ' SubAfterKousinBtn shows; Exit Sub still runs the Finally block.
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

            '登録時の伝票No表示用のメッセージを表示
            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            '同時消込がONの場合は、個別入金消込画面を起動する
            If _allowSimultaneousDeposit Then
                ' When DoujiKesi starts the reconciliation process, the offset step is deferred to
                ' AfterBgwKick until that process exits. If the process fails to start, its error
                ' is kept and the offset step below still runs.
                bHandling = DoujiKesi(strTmpErrMsg)
                If bHandling Then
                    Exit Sub
                End If
            End If

            '同時相殺がONの場合
            If m_nLetDoujiSousai Then
                Dim strSousaiErrMsg As String = ""
                ' strTmpErrMsg may already hold DoujiKesi's error; a blank line is inserted only
                ' when both messages are present.
                bHandling = DoujiSousai(strSousaiErrMsg)
                If strTmpErrMsg <> "" AndAlso strSousaiErrMsg <> "" Then
                    strTmpErrMsg += vbCrLf & vbCrLf
                End If
                strTmpErrMsg += strSousaiErrMsg
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            ' An exception replaces any text collected so far, and the Finally block still appends
            ' it and decides on SubAfterKousinBtn from bHandling as it stands.
            strTmpErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                stFrame.GetMethod.Name
            Exit Sub
        Finally
            If strTmpErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strTmpErrMsg
            End If
            If bHandling = False Then
                ' SubAfterKousinBtn runs here only when no child process was started.
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 個別入金消込の起動処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>bool</returns>
    Private Function DoujiKesi(ByRef PO_ErrMsg As String) As Boolean
        ' Prepares m_BgKick_WithWait for the reconciliation program and starts bgwKick_WithWait,
        ' returning True only when that worker was started. The target must not already be on
        ' screen (CheckHyojiPG), and its program ID must be registered through FK01_FncEntry_PGID.
        ' On any failure PO_ErrMsg explains why and False is returned.
        Dim bHandling As Boolean = False
        Dim nRet As Integer
        Dim strStopPgId As String = ""
        Dim strStopPgNm As String = ""
        Dim strStopMsg As String = ""

        Try
            PO_ErrMsg = ""
            With m_BgKick_WithWait
                .Initialize()
                .TaskType = bgKickType.KickKsi
                .TargetPgId = C_NYKKSI_PGID
                .TargetPgNm = "個別入金消込"
                .TargetExeNm = C_NYKKSI_EXENAME
            End With

            ' Brings this form to the top and shows it before the checks below, which may show
            ' message boxes.
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()

            '個別入金消込のEXEPATH作成
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_NYKKSI_EXENAME, m_BgKick_WithWait.ExeFullPath)
            ' The stop message passed to the child is different in EditMulti mode than in any
            ' other mode.
            If m_Mode = MyMode.EditMulti Then
                strStopMsg = "入金修正時同時消込"
            Else
                strStopMsg = "入金登録時同時消込"
            End If
            ' Arguments are joined with single spaces in this order: gstrKaiCd, gstrInpMan,
            ' gstrTanmatu, gstrTanmatuName, this form's window handle as an Integer, the stop
            ' message and m_NykNew.DATA_NO. bgwKick_WithWait_DoWork passes the string unchanged
            ' for this task type.
            m_BgKick_WithWait.ExeCmdLine = FK01.gstrKaiCd & " " _
                                         & FK01.gstrInpMan & " " _
                                         & FK01.gstrTanmatu & " " _
                                         & FK01.gstrTanmatuName & " " _
                                         & CStr(CType(Me.Handle, Integer)) & " " _
                                         & strStopMsg & " " _
                                         & CStr(m_NykNew.DATA_NO)
            nRet = CheckHyojiPG(m_BgKick_WithWait.TargetPgId, m_BgKick_WithWait.TargetPgNm, "同時消込処理", PO_ErrMsg)
            If nRet <> 0 Then
                Exit Try
            End If
            ' A positive return means the program is already registered as running and strStopPgNm
            ' names it, so the message is replaced. For a negative return the message from FK01 is
            ' kept. In both cases a hint to save the slip again is appended.
            nRet = FK01.FK01_FncEntry_PGID(m_BgKick_WithWait.TargetPgId, strStopPgId, strStopPgNm, PO_ErrMsg, False)

            If nRet <> 0 Then
                If nRet > 0 Then
                    PO_ErrMsg = "他端末もしくは自端末で 『" & strStopPgNm & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『個別入金消込』 を起動することはできません。"
                End If
                PO_ErrMsg += vbCrLf & vbCrLf & _
                             "個別入金消込を行うには、再度この入金伝票を修正更新して下さい。"
                Exit Try
            End If
            ' IsEntryOk must be True before the worker starts: if Process.Start then fails,
            ' IsKickOk stays False, and AfterBgwKick uses that pair to clear the registration.
            m_BgKick_WithWait.IsEntryOk = True
            bgwKick_WithWait.RunWorkerAsync()
            bHandling = True

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetMethod.Name

            Exit Try
        End Try

        Return bHandling

    End Function

    ''' <summary>
    ''' 同時相殺機能
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>bool</returns>
    Private Function DoujiSousai(ByRef PO_ErrMsg As String) As Boolean
        ' Starts the payment input program for the next m_DoujiSousai entry, one entry per call;
        ' it is called again from AfterBgwKick each time the previous process exits. A
        ' DoujiSousaiIdx of 0 or less means a fresh run, which initializes m_BgKick_WithWait once.
        ' The index is incremented before each launch, so entries 1 through Length - 1 are used.
        ' Example: with Length 3, the first call launches entry 1 and the second entry 2; the
        ' third finds 2 > 1, skips the loop and returns False, ending the chain.
        Dim bHandling As Boolean = False
        Dim nRet As Integer
        Dim strStopPgId As String = ""
        Dim strStopPgNm As String = ""

        Try
            PO_ErrMsg = ""
            With m_BgKick_WithWait
                If .DoujiSousaiIdx <= 0 Then
                    .Initialize()
                    .TaskType = bgKickType.KickSha
                    .TargetPgId = C_SHAINP_PGID
                    .TargetPgNm = "支払入力"
                    .TargetExeNm = C_SHAINP_EXENAME
                    .DoujiSousaiIdx = 0
                    '支払入力のEXEPATH作成
                    Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SHAINP_EXENAME, m_BgKick_WithWait.ExeFullPath)
                    ' Same argument layout as DoujiKesi except for a fixed stop message; the
                    ' entry's SIRSK_CD is appended for each launch in bgwKick_WithWait_DoWork.
                    .ExeCmdLine = FK01.gstrKaiCd & " " _
                                & FK01.gstrInpMan & " " _
                                & FK01.gstrTanmatu & " " _
                                & FK01.gstrTanmatuName & " " _
                                & CType(Me.Handle, Integer) & " " _
                                & "入金同時支払相殺 " _
                                & CStr(m_NykNew.DATA_NO)
                End If
                ' The body runs at most once per call because it always ends in Exit Do or Exit
                ' Try; the While condition acts as the bound check on the index.
                Do While .DoujiSousaiIdx <= m_DoujiSousai.Length - 2
                    .DoujiSousaiIdx += 1

                    FK01.FK01_FncToTopGamenEx(Me.Handle, "")
                    Me.Show()

                    nRet = CheckHyojiPG(.TargetPgId, .TargetPgNm, "同時相殺処理", PO_ErrMsg)
                    If nRet <> 0 Then
                        ' 256 is above the loop bound for any array shorter than 258 entries, so
                        ' no further entry is launched in this chain.
                        .DoujiSousaiIdx = 256
                        Exit Try
                    End If
                    nRet = FK01.FK01_FncEntry_PGID(.TargetPgId, strStopPgId, strStopPgNm, PO_ErrMsg, False)

                    If nRet <> 0 Then
                        If nRet > 0 Then
                            PO_ErrMsg = "他端末もしくは自端末で 『" & strStopPgNm & "』 が起動されているため、" & vbCrLf & _
                                        "この端末で 『支払入力』 を起動することはできません。"
                        End If
                        ' The appended text tells the user to do the remaining offsets later from
                        ' the menu.
                        PO_ErrMsg += vbCrLf & vbCrLf & _
                                     "同時相殺できませんので、後で[メニュー]→[支払入力]で処理して下さい。"

                        .DoujiSousaiIdx = 256
                        Exit Try
                    End If
                    ' As in DoujiKesi, IsEntryOk lets AfterBgwKick detect a launch that failed
                    ' after registration.
                    .IsEntryOk = True
                    bgwKick_WithWait.RunWorkerAsync()
                    bHandling = True
                    Exit Do
                Loop
            End With

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetMethod.Name

            ' An exception also ends the chain by moving the index past the loop bound.
            m_BgKick_WithWait.DoujiSousaiIdx = 256
            Exit Try
        End Try

        Return bHandling

    End Function
    ''' <summary>
    ''' 指定PGの画面が表示中かをチェックする。
    ''' </summary>
    ''' <param name="PI_TargetPgId">チェックを行うPG_ID</param>
    ''' <param name="PI_TargetPgNm">チェックを行うPG_名</param>
    ''' <param name="PI_SyoriNm">実行する処理名</param>
    ''' <param name="PO_ErrMsg">ERRメッセージ</param>
    ''' <returns>0:正常、-255:中断</returns>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                           ByVal PI_TargetPgNm As String, _
                           ByVal PI_SyoriNm As String, _
                           ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when FK01_FncCheckHyojiPG reports 0; otherwise it returns -255. A return
        ' of 15 enters the retry loop: the window in wHandle is brought to the top and the user is
        ' asked to close it. OK runs the check again and Cancel returns -255. Any other code, a
        ' failed FncToTopGamen, or an empty PI_SyoriNm (which shows a plain notice instead of
        ' asking) also returns -255.
        Dim nRet As Integer             '汎用戻り値
        Dim wHandle As IntPtr           '警告分メッセージ表示中ウィンドウ

        CheckHyojiPG = -255
        Try
            PO_ErrMsg = ""
            Do
                ' wHandle is filled ByRef by the check and is used only when the code is 15.
                nRet = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, wHandle, PO_ErrMsg)
                If nRet = 0 Then
                    CheckHyojiPG = 0
                    Exit Try
                End If
                ' Codes other than 0 and 15 leave the loop with -255 and whatever message FK01
                ' set.
                If nRet <> 15 Then
                    Exit Do
                End If
                If FK01.FK01_FncToTopGamen(wHandle, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                If PI_SyoriNm = "" Then
                    MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            Loop While (MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                                        PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Cancel)

        Catch ex As Exception
            ' An exception leaves the result at -255 with the exception text in PO_ErrMsg.
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        stFrame.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Starts the prepared executable and blocks until it exits, so the completion event fires only
    ''' after the child closes. For KickSha, the SIRSK_CD of the current m_DoujiSousai entry is
    ''' appended after a space; on the first launch this is entry 1. IsKickOk is True only while a
    ''' started process is being waited on, and both flags are reset after it exits, so after a
    ''' failed start only IsEntryOk remains True.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork
        Dim strTmpErrMsg As String = ""

        Try
            Dim strArg As String = m_BgKick_WithWait.ExeCmdLine
            With m_BgKick_WithWait
                Select Case .TaskType
                    Case bgKickType.KickSha
                        strArg = strArg & " " & m_DoujiSousai(.DoujiSousaiIdx).SIRSK_CD
                End Select
            End With
            ' Using disposes the Process object after WaitForExit returns; it does not end the
            ' child early.
            Using prc As Process = Process.Start(m_BgKick_WithWait.ExeFullPath, strArg)
                m_BgKick_WithWait.IsKickOk = True
                prc.WaitForExit()
            End Using
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False
        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            ' A failed start leaves IsKickOk False, which AfterBgwKick reads to clear the
            ' registration; the text is appended to m_BgKick_WithWait.ErrMsg in Finally.
            strTmpErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                stFrame.GetMethod.Name
            Exit Sub
        Finally
            If strTmpErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strTmpErrMsg
            End If
        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        ' Hands off to FRM_D71_001_AfterBgwKick, which decides whether to launch the next program.
        RaiseEvent_AfterBgwKick()
    End Sub

    ''' <summary>
    ''' Continues the chain after a child process ends. If the launch failed, the registration is
    ''' cleared; for KickSha the chain then stops, while for KickKsi the message from the clear is
    ''' recorded and the offset step still runs. After a reconciliation run, the first payment input
    ''' launch is tried when m_nLetDoujiSousai is on; after a payment input run, DoujiSousai moves
    ''' to the next entry. SubAfterKousinBtn runs only when nothing further was started.
    ''' </summary>
    Private Sub FRM_D71_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick
        Dim strTmpErrMsg As String = ""
        Dim bHandling As Boolean = False

        Try
            If m_BgKick_WithWait.IsEntryOk AndAlso _
               Not m_BgKick_WithWait.IsKickOk Then
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False
                ' This clear happens only in the failed-launch case; after a normal exit DoWork
                ' has already reset both flags, so this block is skipped.
                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strTmpErrMsg)
                If m_BgKick_WithWait.TaskType = bgKickType.KickSha Then
                    Exit Try
                Else
                    If strTmpErrMsg <> "" Then
                        If m_BgKick_WithWait.ErrMsg <> "" Then
                            m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                        End If
                        m_BgKick_WithWait.ErrMsg += strTmpErrMsg
                        ' Reset so that the Finally block does not append the same text a second
                        ' time.
                        strTmpErrMsg = ""
                    End If
                End If
            End If

            With m_BgKick_WithWait
                Select Case .TaskType
                    Case bgKickType.KickKsi
                        '同時相殺がONの場合
                        If m_nLetDoujiSousai Then
                            bHandling = DoujiSousai(strTmpErrMsg)
                            If bHandling Then
                                Exit Try
                            End If
                        End If
                    Case bgKickType.KickSha
                        ' For KickSha this is the repeated call that launches the next
                        ' m_DoujiSousai entry or, past the last entry, returns False.
                        bHandling = DoujiSousai(strTmpErrMsg)
                End Select
            End With

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strTmpErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                stFrame.GetMethod.Name
            Exit Try
        Finally
            If strTmpErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg += strTmpErrMsg
            End If
            If bHandling = False Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' バックグラウンド更新実行後の再表示処理
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        ' Restores the screen after the save chain. For Ok and Warikomi results the mode is
        ' switched by task type; after a successful copy-add, the source slip may be reopened in
        ' delete mode instead. The Finally block always shows and re-enables the form, restores
        ' focus, shows m_BgKousin.ErrMsg and then the launch errors, and may auto-display the slip
        ' or close the form. The DataInsert_DoujiSousai task skips the mode change and runs only
        ' the Finally steps.
        Dim strTmpErrMsg As String = ""

        Try
            If m_BgKousin.TaskType = bgKousinType.DataInsert_DoujiSousai Then
                Exit Try
            End If
            Select Case m_BgKousin.Result

                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    If m_BgKousin.TaskType = bgKousinType.DataInsert Then
                        ''''登録後、コピー登録の場合は元伝票削除を確認
                        If m_bCopyAddExMode AndAlso _
                           m_BgKousin.Result = bgKousinResult.Ok Then
                            ' The question is asked only after a successful copy-add; Yes loads
                            ' g_CopySetting.Old_DATA_NO in DeleteMulti and skips the AddSingle
                            ' reset below.
                            If MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf _
                                        & "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf _
                                        & "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                                               C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                SubModeQuickEdit_2(MDL_Main.g_CopySetting.Old_DATA_NO, MyMode.DeleteMulti)
                                Exit Try
                            End If
                        End If
                    End If

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert

                            ' Warikomi also returns to AddSingle, but the default date, the target
                            ' DATA_NO and the next number are updated only on Ok.
                            SubChangeMode(MyMode.AddSingle)
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_NykNew.DEN_YMD
                                m_Target.DATA_NO = 0
                            End If
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    With txtDenNo
                                        ' Unless the numbering method is Nyuryoku, the next slip
                                        ' number is prefilled (DEN_NO 1024 gives "1025") and
                                        ' Modified is reset to False, with focus going to
                                        ' txtTokskCd; under Nyuryoku focus goes to txtDenNo.
                                        .Text = CStr(m_NykNew.DEN_NO + 1)
                                        CType(txtDenNo, EditBase).Modified = False
                                    End With
                                End If
                                m_BgKousin.FocusCtl = txtTokskCd
                            Else
                                m_BgKousin.FocusCtl = txtDenNo
                            End If
                        Case bgKousinType.DataUpdate
                            '伝票入力
                            SubChangeMode(MyMode.EditSingle)
                            m_BgKousin.FocusCtl = txtDenNo

                        Case bgKousinType.DataDelete
                            '伝票入力
                            SubChangeMode(MyMode.DeleteSingle)
                            m_BgKousin.FocusCtl = txtDenNo

                    End Select

            End Select


            ' The normal path also leaves through Finally, which does the rest of the screen
            ' restore.
            Exit Sub

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace()).GetFrame(0)
            strTmpErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                stFrame.GetMethod.Name
            Exit Try
        Finally
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()

            ' Enabling must come before the focus calls, because a control on a disabled form
            ' cannot take focus.
            Me.Enabled = True

            ' A grid position in FocusRow (anything but -1) takes priority over FocusCtl; errors
            ' while focusing are swallowed so that the messages below are still shown.
            Try
                '最終処理後のフォーカスの処理
                If m_BgKousin.FocusRow <> -1 Then
                    '編集モードの場合、一旦終了させて再度フォーカスを設定する
                    HideEditor(False)
                    DetailSheet.Focus()
                    ' The editor is closed and the sheet focused first, so ShowEditor opens the
                    ' cell at FocusRow/FocusCol in a fresh edit.
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing Then
                    '元がDisableの場合があるため、フォーカスが設定できる項目にしかフォーカス
                    'を設定しない。
                    If m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If

                End If
                ' FocusCtl is cleared so it does not carry over to the next save.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Launch errors from m_BgKick_WithWait.ErrMsg come first, followed after a blank line
            ' by any exception text from this method.
            If strTmpErrMsg = "" Then
                strTmpErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strTmpErrMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & strTmpErrMsg
                End If
            End If
            If strTmpErrMsg <> "" Then
                MessageBox.Show(strTmpErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            '伝票自動表示がONの場合、修正・削除モードでは伝票Noから自動表示する
            If m_bAutoDenpyoBox AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                ' With auto display on and a successful save, an F4 key press is simulated on
                ' txtDenNo in EditSingle or DeleteSingle, the modes chosen above after an update
                ' or a delete.
                If m_Mode = MyMode.EditSingle OrElse m_Mode = MyMode.DeleteSingle Then
                    txtDenNo_KeyDown(Me.txtDenNo, New KeyEventArgs(Keys.F4))
                End If
            End If

            If m_bAutoUnload Then
                ' m_bAutoUnload is set by the DataInsert_DoujiSousai branch of bgwKousin_DoWork,
                ' so the form closes only after its messages have been shown.
                Me.Close()
            End If
        End Try

    End Sub

#End Region
End Class
