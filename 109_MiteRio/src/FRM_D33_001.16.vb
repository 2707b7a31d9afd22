' Saves a purchase slip to the database on a background worker, then returns the form to the right
' entry mode and can offer to print the slip at once by launching another executable. The save
' runs in one transaction: the slip itself, then its distribution rows, then the distribution
' amounts on the linked return or sales records. Its outcome goes into m_BgKousin, which the
' completion handlers read on the UI thread to show messages, set focus and optionally start
' instant issue. Launching an executable follows a fixed order: check that it is not already open,
' register its program ID, start the process, then poll on a second worker until it closes. The
' registration is cleared again if the launch does not happen.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.CalcEngine

Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

#Region "定数"


#End Region


#Region "ステータスバー メッセージ通達 (バックグラウンド処理中)"

#Region "仕入伝票更新"

    ''' **********************************************************************************
    ''' <summary>
    ''' 仕入伝票更新
    ''' </summary>
    ''' <remarks></remarks>
    ''' **********************************************************************************
    Private Sub bgwKousin_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        ' nRet holds each data call's return code, where 0 means success; bTrn records that a
        ' transaction is open so the Finally block can roll it back.
        Dim nRet As Integer
        Dim bTrn As Boolean = False

        Try
            ' Everything below runs inside one transaction on the shared connection, so a failure
            ' in any later step undoes the slip write as well as the distribution updates.
            nRet = FK01.gcnnMain.BeginTrans
            If nRet <> 0 Then
                m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If
            ' The flag is set only after BeginTrans succeeds, so a failed start is never rolled
            ' back.
            bTrn = True

            Select Case m_BgKousin.TaskType

                Case bgKousinType.DataInsert

                    ' The error, slip-number and numbering-warning message fields passed here are
                    ' the same fields the completion handler later reads and shows.
                    nRet = m_clsSir.InsertOneDenpyo(m_SirNew, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, m_BgKousin.DenNoMsg, m_BgKousin.SaiWrnMsg, True)
                    ' Both -150 and -100 map to the Warikomi result rather than Err.
                    ' SubAfterKousinBtn still resets the entry mode for Warikomi, but the
                    ' transaction is not committed because Exit Sub skips the Commit.
                    If nRet = -150 OrElse nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    Else
                        '正常終了
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If

                    ' The distribution rows are written only after the slip insert has succeeded.
                    ' They are built from the same m_SirNew data.
                    nRet = m_clsSir.Insert_D34_HAIFU(m_SirNew, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                    If nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    ' The radio button chooses which linked record gets its distribution amount
                    ' recalculated: the purchase-side record or the sales-side record.
                    If radHaifu_Sir.Checked Then
                        '返品分を更新

                        nRet = m_clsSir.UpdateD32_HaifuKin(m_SirNew.SIR_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                    Else
                        nRet = m_clsUri.UpdateD12_HaifuKin(m_SirNew.URI_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                    End If

                Case bgKousinType.DataUpdate

                    ' Same return-code handling as the insert: -150 and -100 give Warikomi, any
                    ' other nonzero gives Err, and 0 gives Ok. A later step can still overwrite Ok
                    ' with Err.
                    nRet = m_clsSir.UpdateOneDenpyo(m_SirNew, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, True)
                    If nRet = -150 OrElse nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If

                    'ここでD34_HAIFUを反映
                    'いったん削除したのち追加
                    nRet = m_clsSir.Delete_D34_HAIFU(m_SirNew.DATA_NO, m_BgKousin.ErrMsg)
                    ' The distribution rows are rebuilt by deleting them and inserting them again.
                    ' If the insert fails, the early exit leaves the transaction uncommitted, and
                    ' the Finally block then rolls the delete back too.
                    If nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    nRet = m_clsSir.Insert_D34_HAIFU(m_SirNew, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                    If nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    If radHaifu_Sir.Checked Then
                        '返品分を更新
                        nRet = m_clsSir.UpdateD32_HaifuKin(m_SirNew.SIR_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If

                        ''前回の分も反映
                        If Not m_SirOld.SIR_DATA_NO = m_Target.SIR_DATA_NO Then
                            nRet = m_clsSir.UpdateD32_HaifuKin(m_SirOld.SIR_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                        End If
                    Else

                        nRet = m_clsUri.UpdateD12_HaifuKin(m_SirNew.URI_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                        ' The same old-versus-current check applies on the sales side, comparing
                        ' the previous URI_DATA_NO with the target's.
                        If Not m_SirOld.URI_DATA_NO = m_Target.URI_DATA_NO Then
                            nRet = m_clsUri.UpdateD12_HaifuKin(m_SirOld.URI_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If nRet <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Sub
                            End If
                        End If
                    End If

                Case bgKousinType.DataDelete

                    ' Deletion is driven by m_SirOld, the slip as it was loaded, and uses the same
                    ' -150/-100 Warikomi mapping as insert and update.
                    nRet = m_clsSir.DeleteOneDenpyo(m_SirOld, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, True)
                    If nRet = -150 OrElse nRet = -100 Then
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Sub
                    ElseIf nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If
                    'ここでD34_HAIFUを反映
                    nRet = m_clsSir.Delete_D34_HAIFU(m_SirNew.DATA_NO, m_BgKousin.ErrMsg)
                    If nRet <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Sub
                    End If
                    If radHaifu_Sir.Checked Then
                        nRet = m_clsSir.UpdateD32_HaifuKin(m_SirNew.SIR_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                    Else
                        nRet = m_clsUri.UpdateD12_HaifuKin(m_SirOld.URI_DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                        If nRet <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Sub
                        End If
                    End If

            End Select

            ' Commit is reached only when every step above returned 0. Clearing bTrn afterwards
            ' stops the Finally block from rolling back.
            FK01.gcnnMain.Commit()
            bTrn = False

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets the declaring type
            ' and method name appended after a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKousin.ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' This rolls back on every path that left the transaction open: an early Exit Sub
            ' after any nonzero return, or an exception.
            If bTrn Then
                Call FK01.gcnnMain.RollBack()
                bTrn = False
            End If
        End Try

    End Sub

    ''' **********************************************************************************
    ''' <summary>
    ''' 仕入伝票更新
    ''' </summary>
    ''' <remarks></remarks>
    ''' **********************************************************************************
    Private Sub bgwKousin_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' **********************************************************************************
    ''' <summary>
    ''' 仕入伝票更新
    ''' </summary>
    ''' <remarks></remarks>
    ''' **********************************************************************************
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' Processing is handed to the AfterBgwKousin event so the follow-up runs through its
        ' handler on the UI thread.
        RaiseEvent_AfterBgwKousin()
    End Sub
    ''' <summary>
    ''' Shows the save result and starts instant issue when it applies. Whatever happens, the
    ''' Finally block ends by calling SubAfterKousinBtn, which restores the form.
    ''' </summary>
    Private Sub FRM_D33_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin

        Dim strErr As String = ""
        Dim bDoneSubAfterKousinBtn As Boolean = False

        Try

            ' Any result other than Ok skips the messages and instant issue. A blank error message
            ' gets a generic text so SubAfterKousinBtn always has something to show.
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                If m_BgKousin.ErrMsg = "" Then m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                Exit Sub
            End If

            '採番エラーメッセージ表示
            If Not m_BgKousin.SaiWrnMsg = "" Then MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The numbering warning is shown before the slip-number message, and each appears only
            ' when the insert filled it in.
            If Not m_BgKousin.DenNoMsg = "" Then MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Instant issue is offered only after a successful save, and only when an
            ' instant-issue type other than None is set.
            If m_nSokudenType <> enmSokudenType.None Then
                Call Sokuden_NoWait()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Errors from this handler are appended to the launch error text, separated by a blank
            ' line, because SubAfterKousinBtn reads that field when it builds its final message.
            If strErr <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += strErr
            End If
            If bDoneSubAfterKousinBtn = False Then SubAfterKousinBtn()
        End Try

    End Sub

#End Region

#Region "任意のEXEを呼び出す：終了待ちあり"

    ''' <summary>
    ''' Returns 0 only when the target program is not open. The loop repeats while the program stays
    ''' open and the user keeps pressing OK, checking again after each press. An open program with
    ''' an empty operation name, Cancel, an unknown status, a failure to bring the window forward,
    ''' or an exception all leave the initial -255, with any detail in PO_ErrMsg.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim hWnd As System.IntPtr
        Dim RtnCode As Integer
        Dim strMsg As String
        Dim nRet As Integer = -255

        Try

            PO_ErrMsg = ""

            Do

                ' 引数のPGが既に起動されているか調べる
                RtnCode = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)
                Select Case RtnCode
                    Case FK01.CheckHyojiPG_Status.NotOpen       '起動されていない
                        nRet = 0
                        Exit Do
                    ' The open program is brought to the front so the user can see and close it
                    ' before answering the prompt.
                    Case FK01.CheckHyojiPG_Status.MainForm '起動されている
                        '指定画面を最上位に表示する
                        If (FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0) Then
                            Exit Do
                        End If

                        '処理名なし　→　再メニュー制御用
                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Do
                        End If

                        strMsg = PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"

                        ' OK falls through to Loop and checks again; Cancel abandons the
                        ' operation.
                        If MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then
                            Exit Do
                        End If
                    Case Else
                        Exit Do
                End Select

            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try
        Return nRet

    End Function

    ''' <summary>
    ''' Starts the configured executable and blocks this worker thread until the process exits.
    ''' IsKickOk is true only while the process runs. Both flags are cleared after a normal exit, so
    ''' the completion handler can tell a normal end from a failed launch.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim strErr As String = ""

        Try

            Dim p As System.Diagnostics.Process
            Dim strCmdLine As String

            strCmdLine = m_BgKick_WithWait.ExeCmdLine
            p = System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, strCmdLine)

            ' If Process.Start throws, execution never reaches this line, so IsKickOk stays false
            ' for the completion handler's check.
            m_BgKick_WithWait.IsKickOk = True
            p.WaitForExit()
            p.Dispose()
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Launch errors are added to any earlier text in ErrMsg instead of replacing it,
            ' separated by a blank line.
            If strErr <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += strErr
            End If
        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Hands off to the AfterBgwKick event, as the save worker does, so the cleanup runs in that
    ''' handler.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    Private Sub FRM_D33_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim strErr As String = ""
        Dim bDoneSubAfterKousinBtn As Boolean = False

        Try

            ' After a normal run both flags are already false, so this branch runs only when the
            ' entry flag is still set but the process never reached the running state. The
            ' registered program ID is then released.
            If m_BgKick_WithWait.IsEntryOk AndAlso Not m_BgKick_WithWait.IsKickOk Then
                'マスタメンテが起動できなかった場合

                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False

                ' A failure to release the ID is added to ErrMsg, and strErr is emptied so the
                ' Finally block does not add it a second time.
                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strErr)
                If strErr <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                    m_BgKick_WithWait.ErrMsg += strErr
                    strErr = ""
                End If
            End If

            Select Case m_BgKick_WithWait.TaskType

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErr <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then m_BgKick_WithWait.ErrMsg += vbCrLf & vbCrLf
                m_BgKick_WithWait.ErrMsg += strErr
            End If
            ' The form is restored here too, since SubAfterKousinBtn is what re-enables and
            ' refocuses it after a launch.
            If bDoneSubAfterKousinBtn = False Then SubAfterKousinBtn()
        End Try

    End Sub

    ''' <summary>
    ''' Puts the form back into a usable state after a save or launch. For Ok and Warikomi it
    ''' switches to the entry mode matching the task and picks a focus target. For Err it leaves the
    ''' mode as it is. The Finally block always shows and enables the form, moves focus, and shows
    ''' any messages, then closes the form when auto-unload is set.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim strErr As String = ""

        Try

            Select Case m_BgKousin.Result
                ' Warikomi also resets the mode, but the Ok-only steps below, such as carrying the
                ' date forward and advancing the slip number, are skipped.
                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    Select Case m_BgKousin.TaskType

                        Case bgKousinType.DataInsert

                            Call SubChangeMode(MyMode.Add_1)
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                ' After a successful insert, the slip date becomes the default for
                                ' the next slip, and the target DATA_NO is reset to 0, ready for a
                                ' new record.
                                m_KjnDate.DefaultDenYmd = m_SirNew.DEN_YMD
                                m_Target.DATA_NO = 0
                            End If

                            ' With the Nyuryoku numbering method, the user types the slip number,
                            ' so focus goes to that box. Otherwise, after a successful insert, the
                            ' next number is prefilled, for example 1005 becomes "1006", and
                            ' marked unmodified; focus then moves to the next entry field.
                            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                                m_BgKousin.FocusCtl = Me.txtDenNo
                            Else
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    Me.txtDenNo.Text = CStr(m_SirNew.DEN_NO + 1)
                                    Me.txtDenNo.Modified = False
                                End If
                                m_BgKousin.FocusCtl = Me.txtSirskCd
                            End If

                        Case bgKousinType.DataUpdate
                            Call SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = Me.txtDenNo

                        Case bgKousinType.DataDelete
                            Call SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = Me.txtDenNo
                    End Select

                Case bgKousinResult.Err

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' These steps run even after an exception, so the form is never left hidden or
            ' disabled.
            Dim hWnd As IntPtr = Me.Handle
            Dim strErrMsgBasic As String = ""
            FK01.FK01_FncToTopGamenEx(hWnd, strErrMsgBasic)
            Me.Show()              ' 画面を表示する
            Me.Enabled = True      ' 画面を使用可能にする

            Try
                ' A grid position other than -1 takes priority: the open editor is closed and then
                ' reopened at that cell. Otherwise the chosen control gets focus, if it exists and
                ' is enabled.
                If m_BgKousin.FocusRow <> -1 Then
                    Call HideEditor(False)
                    Me.spd1.Focus()
                    Call ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If Not m_BgKousin.FocusCtl Is Nothing AndAlso m_BgKousin.FocusCtl.Enabled Then m_BgKousin.FocusCtl.Focus()
                End If
                ' The focus target is cleared so a later run does not reuse it. Focus errors are
                ' caught and ignored so the messages and auto-close below still run.
                m_BgKousin.FocusCtl = Nothing
            Catch exnull As Exception
            End Try

            ' In Visual Basic, comparing a string with Nothing treats Nothing as an empty string,
            ' so an empty message is not shown.
            If m_BgKousin.ErrMsg <> Nothing Then MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Launch errors are listed first and this method's own error after them, in one
            ' dialog. Either part may be empty.
            If strErr = "" Then
                strErr = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strErr = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & strErr
                End If
            End If

            If Not strErr = "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If m_bAutoUnload Then Close()

        End Try

    End Sub

    ''' <summary>
    ''' Opens a master-maintenance executable without waiting for it to finish. The form stays
    ''' disabled while the bgwKick_NoWait worker polls for the program to close; its completion
    ''' handler re-enables the form for this task type. On any early exit, the Finally block
    ''' re-enables the form, shows the error and releases a program ID that was registered but never
    ''' launched.
    ''' </summary>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        Dim strErr As String = ""
        Dim nRet As Integer
        Dim strExeFullPath As String = ""
        Dim strCmdLine As String = ""
        Dim strTargetPgId As String = ""
        Dim strTargetPgNm As String = ""
        Dim IsRegistPgIdOk As Boolean = False
        Dim IsKicked As Boolean = False
        Dim IsOk As Boolean = False

        Try

            ''ヘッダー構築
            With Me.m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With
            Me.Enabled = False

            Com05.Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strExeFullPath)
            ' The command line is made of space-separated global values, then 0, then the trimmed
            ' code. The instant-issue launch puts the form handle in the slot that holds 0 here.
            strCmdLine = gstrKaiCd & " " & _
                         gstrInpMan & " " & _
                         gstrTanmatu & " " & _
                         gstrTanmatuName & " " & _
                         CStr(0) & " " & _
                         PI_Cd.Trim

            '既に起動されているか確認
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErr) <> 0 Then
                Exit Sub
            End If

            Dim hWnd As IntPtr = Me.Handle
            If (FK01.FK01_FncToTopGamen(hWnd, strErr) < 0) Then
                Exit Sub
            End If

            ' A positive return means the program ID is already taken, and the message is replaced
            ' with one naming the program holding it. A negative return keeps the message returned
            ' in strErr.
            nRet = FK01.FK01_FncEntry_PGID(PI_MstPgId, strTargetPgId, strTargetPgNm, strErr, False)
            If nRet <> 0 Then
                If nRet > 0 Then strErr = "他の端末で 『" & strTargetPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                Exit Sub
            End If

            ' From here on, the registration exists. The Finally block releases it if the process
            ' is not started.
            IsRegistPgIdOk = True
            ' This checks for a Nothing return from Process.Start, which reports a launch failure
            ' with no exception, and turns it into a launch-failed message.
            If Process.Start(strExeFullPath, strCmdLine) Is Nothing Then
                strErr = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            End If

            IsKicked = True

            ''バッググランドワーカー作動開始
            bgwKick_NoWait.RunWorkerAsync()

            ' IsOk is set only after the worker has started. In that case the Finally block does
            ' nothing, and the form stays disabled until the worker completes.
            IsOk = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If IsOk = False Then
                ''抜ける際に一旦表示してから戻る
                Dim hWnd As IntPtr = Me.Handle
                Dim strErrMsgBasic As String = ""
                FK01.FK01_FncToTopGamen(hWnd, strErrMsgBasic)
                Me.Enabled = True

                If strErr <> "" Then MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If IsRegistPgIdOk AndAlso Not IsKicked Then
                    nRet = FK01.FK01_FncClear_PGID(PI_MstPgId, strErr)
                    If nRet <> 0 Then MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

#End Region

#Region "即時発行"

    ''' <summary>
    ''' Asks whether to issue the slip just saved at once, and if the user agrees, launches the
    ''' issuing executable with that slip's DATA_NO. It uses the same check, register, launch and
    ''' poll sequence as KickMstExe_NoWait, but does not disable the form. Answering No returns
    ''' quietly, because the Finally block shows a message only when one exists.
    ''' </summary>
    Private Sub Sokuden_NoWait()

        Dim strErr As String = ""
        Dim nRet As Integer
        Dim strTargetPgId As String = ""
        Dim strTargetPgNm As String = ""
        Dim IsRegistPgIdOk As Boolean = False
        Dim IsKicked As Boolean = False
        Dim IsOk As Boolean = False

        Try

            ''ヘッダー構築

            With Me.m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Sokuden
                ' The Select has only Case Else, so every instant-issue type currently uses the
                ' same target program and executable. The form is brought to the front and shown
                ' before the prompt.
                Select Case m_nSokudenType
                    Case Else
                        .TargetPgId = C_NYULST_PGID
                        .TargetPgNm = "入荷伝票"
                        .TargetExeNm = C_NYULST_EXENAME
                        Dim hWnd As IntPtr = Me.Handle
                        Dim strErrMsgBasic As String = ""
                        FK01.FK01_FncToTopGamenEx(hWnd, strErrMsgBasic)
                        Me.Show()
                End Select

                If MessageBox.Show(m_BgKick_NoWait.TargetPgNm & "を即時発行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

                ''対象EXEのフルパス作成
                Com05.Com05_PathBuild(gstrExeDirNm, .TargetExeNm, .ExeFullPath)

                ''対象EXEに渡すコマンドの作成
                .ExeCmdLine = gstrKaiCd & " " & _
                             gstrInpMan & " " & _
                             gstrTanmatu & " " & _
                             gstrTanmatuName & " " & _
                             CStr(CInt(Me.Handle)) & " " & _
                             "仕入即伝" & " " & _
                             CStr(m_SirNew.DATA_NO)

                With m_BgKick_NoWait
                    '既に起動されているか確認
                    nRet = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErr)
                    If nRet <> 0 Then
                        Exit Sub
                    End If
                End With

                nRet = FK01.FK01_FncEntry_PGID(m_BgKick_NoWait.TargetPgId, strTargetPgId, strTargetPgNm, strErr, False)
                If nRet <> 0 Then
                    ' When registration fails, advice to process the slip later from the menu is
                    ' added to either message, because the slip is already saved and only its
                    ' issue is skipped.
                    If nRet > 0 Then strErr = "他端末もしくは自端末で 『" & strTargetPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
                    strErr &= vbCrLf & vbCrLf & "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
                    Exit Sub
                End If

                IsRegistPgIdOk = True
                If Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine) Is Nothing Then
                    strErr = "『" & m_BgKick_NoWait.TargetPgNm & "』の起動に失敗しました。"
                    Exit Sub
                End If

                IsKicked = True

                ''バッググランドワーカー作動開始
                bgwKick_NoWait.RunWorkerAsync()

                IsOk = True

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If IsOk = False Then
                If strErr <> "" Then MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A registration made without a successful launch is released, and a failure to
                ' release it gets its own dialog.
                If IsRegistPgIdOk AndAlso Not IsKicked Then
                    nRet = FK01.FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strErr)
                    If nRet <> 0 Then MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

    ''' **********************************************************************************
    ''' <summary>
    ''' その他呼出し
    ''' </summary>
    ''' <remarks></remarks>
    ''' **********************************************************************************
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try

            e.Result = -255
            m_BgKick_NoWait.ErrMsg = ""

            Dim nIdx As Integer = 0

            Do
                Sleep(100)
                '呼び出した画面が起動しているか常にチェック
                '終了していたら処理を抜ける
                Dim nRet As Integer = ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                Select Case nRet
                    Case 0
                        Exit Do
                    Case 15
                        nIdx += 1
                        If nIdx > 500 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop
            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Reports a failed wait, falling back to a generic text when the worker left no message. It
    ''' re-enables the form only for master-maintenance launches, because instant issue never
    ''' disabled it.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strErr As String = ""

        Try

            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErr = m_BgKick_NoWait.ErrMsg
                Else
                    strErr = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' This runs in Finally, so the form is re-enabled for master launches even when the
            ' wait failed or this handler threw.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErr <> "" Then MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

#End Region

End Class
