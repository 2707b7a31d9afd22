' Saves one purchase slip on a BackgroundWorker as an insert, update or delete, or the update and
' delete variants that go through the IkkatuZei methods. Each return code becomes a result in
' m_BgKousin, and after a successful insert, update or delete the electronic-ledger entry on the
' web report is uploaded or removed. When the worker completes, the AfterBgwKousin handler shows
' the worker's messages on the UI thread, can start the immediate-issue program, and always ends
' in SubAfterKousinBtn. SubAfterKousinBtn switches the screen mode, restores focus, shows the
' collected errors and can close the form. The separate launch helpers register a program ID
' before starting another executable and clear that registration if the start fails, with state
' shared through m_BgKick_NoWait and m_BgKick_WithWait.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Serialization
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model

Imports Microsoft.WindowsAzure.Storage.Blob 'HB新追加

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '↓↓HB固定-------------------------------------------------------------------
    '↑↑HB固定-------------------------------------------------------------------

#End Region

#Region " メンバー変数定義 "

#End Region

#Region " コントロール定義 "
#End Region

#Region " 構造体定義 "
#End Region

#Region " このフォームのオーナーからのイベントをもらう処理 "
    '------------------------------------------------------
    'オーナーからの【更新】ボタンに対する処理（非同期方式）
    '   BackGroundWorkerで伝票テーブル更新処理を行います。
    '------------------------------------------------------
    Private Sub bgwKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        ' All five task branches map the data-layer return code the same way: -150 or -100 gives
        ' Warikomi, any other nonzero code gives Err, and 0 gives Ok. SubAfterKousinBtn carries on
        ' for both Ok and Warikomi, but the web report step below runs only for Ok.
        Dim ret As Integer
        Select Case m_BgKousin.TaskType
            Case bgKousinType.DataInsert
                ' An insert writes m_SirNew and hands over the ErrMsg, DenNoMsg and SaiWrnMsg
                ' fields, which AfterBgwKousin displays later.
                ret = m_clsSir.InsertOneDenpyo(m_SirNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, m_BgKousin.DenNoMsg, m_BgKousin.SaiWrnMsg, True)
                If ret = -150 OrElse ret = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                ElseIf ret <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                Else
                    m_BgKousin.Result = bgKousinResult.Ok
                    ' On success this setting decides whether the new slip number is announced.
                    ' When it is off, DenNoMsg is emptied so no number dialog appears.
                    If g_Settei.Kinou_ItemValue(1) = True Then
                        m_BgKousin.DenNoMsg = "伝票No[" & CStr(m_SirNew.DEN_NO) & "]で登録しました。"
                    Else
                        m_BgKousin.DenNoMsg = ""
                    End If
                End If
            ' Update writes m_SirNew. In QuickEditWithAutoUnload mode both Ok and Warikomi set
            ' m_bAutoUnload, so SubAfterKousinBtn closes the form at its end; Err leaves the form
            ' open.
            Case bgKousinType.DataUpdate
                ret = m_clsSir.UpdateOneDenpyo(m_SirNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If ret = -150 OrElse ret = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    If m_Mode = MyMode.QuickEditWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                ElseIf ret <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                Else
                    m_BgKousin.Result = bgKousinResult.Ok
                    If m_Mode = MyMode.QuickEditWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                End If
            ' Same outcome handling as DataUpdate, but the write goes through the IkkatuZei update
            ' method.
            Case bgKousinType.DataUpdate_IkkatuZei
                ret = m_clsSir.UpdateOneDenpyo_IkkatuZei(m_SirNew, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If ret = -150 OrElse ret = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    If m_Mode = MyMode.QuickEditWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                ElseIf ret <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                Else
                    m_BgKousin.Result = bgKousinResult.Ok
                    If m_Mode = MyMode.QuickEditWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                End If
            ' Delete works from m_SirOld, the slip as loaded, rather than the edited copy.
            ' Auto-unload here depends on QuickDeleteWithAutoUnload instead of the edit mode.
            Case bgKousinType.DataDelete
                ret = m_clsSir.DeleteOneDenpyo(m_SirOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If ret = -150 OrElse ret = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                ElseIf ret <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                Else
                    m_BgKousin.Result = bgKousinResult.Ok
                    If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                End If
            Case bgKousinType.DataDelete_IkkatuZei
                ret = m_clsSir.DeleteOneDenpyo_IkkatuZei(m_SirOld, m_BgKousin.MntYmd, True, m_BgKousin.ErrMsg, True)
                If ret = -150 OrElse ret = -100 Then
                    m_BgKousin.Result = bgKousinResult.Warikomi
                    If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                ElseIf ret <> 0 Then
                    m_BgKousin.Result = bgKousinResult.Err
                Else
                    m_BgKousin.Result = bgKousinResult.Ok
                    If m_Mode = MyMode.QuickDeleteWithAutoUnload Then
                        m_bAutoUnload = True
                    End If
                End If
        End Select

        'WEB帳簿連携処理
        If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
            ' The web report step runs only after Ok, so Warikomi and Err results never touch the
            ' uploaded ledger.
            If m_BgKousin.Result = bgKousinResult.Ok Then
                Dim nAfterMsg As Integer = 0
                Dim wrUploadData As New MDL_FK30_WebReport.gtypWRUploadData
                wrUploadData.initialize()

                ' Slip number, date, supplier code and names are copied from the saved slip and
                ' supplier, plus the program and operator identity.
                wrUploadData.TKbn = "in"
                wrUploadData.DataNo = CStr(m_SirNew.DATA_NO)
                wrUploadData.DenNo = CStr(m_SirNew.DEN_NO)
                wrUploadData.DenYmd = m_SirNew.DEN_YMD
                wrUploadData.TorihikiskCd = m_SirNew.SIRSK_CD
                wrUploadData.TorihikiskNm1 = m_Sirsk.NM1
                wrUploadData.TorihikiskNm2 = m_Sirsk.NM2
                ' DoWork runs off the UI thread, so the label and checkbox are read through
                ' Me.Invoke, which runs the lambda on the UI thread and waits for its result.
                wrUploadData.FilePath = CStr(Me.Invoke(New Func(Of String)(Function() lblFilePath.Text.Trim())))
                wrUploadData.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID
                wrUploadData.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM
                wrUploadData.Inpman = FK01.gstrInpMan
                Dim bDenchoUpload As Boolean = CBool(Me.Invoke(New Func(Of Boolean)(Function() chkDenchoUpload.Checked)))

                ' Only plain insert, update and delete are handled. The IkkatuZei variants fall
                ' through, nAfterMsg stays 0 and no dialog follows.
                Select Case m_BgKousin.TaskType
                    Case bgKousinType.DataInsert
                        'チェックが入っていたらAzureアップロード
                        If bDenchoUpload Then
                            ' Upload amount is ZEIOFF plus IKKATUZEI summed over body rows that
                            ' are neither marked for deletion nor DelChk-checked. For example,
                            ' rows of 1000+100 and 500+0 plus a DelChk row give GokeiKin 1600.
                            With m_SirNew
                                For i As Integer = 0 To .Bd.Count - 1
                                    If .Bd(i).KousinSiji <> CLS_D31_Sir.enmKouSiji.Del AndAlso
                                   .Bd(i).DelChk = False Then
                                        wrUploadData.GokeiKin += (.Bd(i).ZEIOFF + .Bd(i).IKKATUZEI)
                                    End If
                                Next
                            End With
                            MDL_FK30_WebReport.SubWRUpdateDencho(wrUploadData, True, nAfterMsg)
                        End If
                    ' On update the entry is removed (second argument False) when the file changed
                    ' and the box is unchecked, or when the clear flag is set. Otherwise it is
                    ' re-uploaded with a fresh total if the box is checked. If neither applies,
                    ' nothing is called.
                    Case bgKousinType.DataUpdate
                        'チェックが入っていなかったら削除実行
                        '※項目Changeで編集中にチェックを外しても呼ばれるので要注意
                        If (m_WRFileChangeFl AndAlso bDenchoUpload = False) OrElse m_WRFileClearFl = True Then
                            MDL_FK30_WebReport.SubWRUpdateDencho(wrUploadData, False, nAfterMsg)
                            'チェックが入っていたらAzureアップロード
                        ElseIf bDenchoUpload Then
                            With m_SirNew
                                For i As Integer = 0 To .Bd.Count - 1
                                    If .Bd(i).KousinSiji <> CLS_D31_Sir.enmKouSiji.Del AndAlso
                                   .Bd(i).DelChk = False Then
                                        wrUploadData.GokeiKin += (.Bd(i).ZEIOFF + .Bd(i).IKKATUZEI)
                                    End If
                                Next
                            End With
                            MDL_FK30_WebReport.SubWRUpdateDencho(wrUploadData, True, nAfterMsg)
                        End If
                    ' A delete always asks for removal, whatever the checkbox state.
                    Case bgKousinType.DataDelete
                        'チェックを外していても削除実行
                        MDL_FK30_WebReport.SubWRUpdateDencho(wrUploadData, False, nAfterMsg)
                End Select
                ' The dialog is raised on the UI thread with the form as owner. nAfterMsg 1, 2 or
                ' 3 selects the message; 0 or any other value shows nothing.
                Me.Invoke(New Action(Sub()
                                         Select Case nAfterMsg
                                             Case 1
                                                 MessageBox.Show(Me, "電子帳簿をアップロードしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                             Case 2
                                                 MessageBox.Show(Me, "公開済みの電子帳簿を無効にしました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                             Case 3
                                                 MessageBox.Show(Me, "電子帳簿を削除しました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                         End Select
                                     End Sub))
            End If
        End If

    End Sub

    Private Sub bgwKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. An exception thrown inside DoWork arrives in
    ''' e.Error and is appended to ErrMsg after a blank line, so earlier data-layer text is kept.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        'DoWorkが終了したらキックされる
        If e.Error IsNot Nothing Then
            ' The blank-line separator is added only when text already exists, so a lone exception
            ' message starts at the top.
            If m_BgKousin.ErrMsg <> "" Then
                m_BgKousin.ErrMsg &= vbCrLf & vbCrLf
            End If
            m_BgKousin.ErrMsg &= e.Error.Message
        End If
        ' Raises AfterBgwKousin, which the handler below processes.
        RaiseEvent_AfterBgwKousin()
    End Sub

    ''' <summary>
    ''' Handles AfterBgwKousin. bErrExit is never set to True here, so the Finally block calls
    ''' SubAfterKousinBtn on every path, including after an exception.
    ''' </summary>
    Private Sub FRM_D31_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Dim strErrMsg As String = ""
        Dim bErrExit As Boolean = False

        Try

            ' The warning comes first, then the slip-number notice; both are shown even when the
            ' result is not Ok.
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' For Err or Warikomi, a generic text is supplied when the worker left none, so
            ' SubAfterKousinBtn always has something to show. Exit Try skips the immediate issue.
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            ' Immediate issue is offered only after Ok and only when m_nSokudenType is nonzero.
            If m_nSokudenType <> 0 Then
                Sokuden_NoWait()
            End If

        Catch ex As Exception

            ' The error text is the exception message, a blank line, then the type and name of the
            ' method in stack frame 0.
            Dim st As New StackTrace()
            '行番号はスタックトレースの一番上
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' Exceptions here are stored in m_BgKick_WithWait.ErrMsg, which SubAfterKousinBtn
            ' merges into its own error dialog.
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If

            If Not bErrExit Then
                SubAfterKousinBtn()
            End If

        End Try

    End Sub

    '------------------------------------------------------
    'オーナーからのBgwKickWithWait終了時に対する処理（非同期実行終了後に呼ばれる）
    '------------------------------------------------------
    Private Sub bgwKick_WithWait_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        ' Runs off the UI thread: it starts the configured executable and blocks until that
        ' process exits.
        Dim strErrMsg As String = ""

        Try
            Dim strCmd As String = m_BgKick_WithWait.ExeCmdLine
            Dim myProcess As System.Diagnostics.Process
            myProcess = System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, strCmd)
            ' IsKickOk is True only while the child process runs. After a normal exit both flags
            ' are cleared, so AfterBgwKick finds nothing to undo.
            m_BgKick_WithWait.IsKickOk = True
            ' If Start throws, IsKickOk is never set and IsEntryOk keeps its prior value, which is
            ' the case AfterBgwKick treats as a registration to clear.
            myProcess.WaitForExit()
            myProcess.Dispose()
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)                                   '行番号はスタックトレースの一番上
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If
        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Forwards completion to the AfterBgwKick event, handled below on the UI thread.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent_AfterBgwKick()
    End Sub

    ''' <summary>
    ''' Like AfterBgwKousin, this always ends in SubAfterKousinBtn through Finally.
    ''' </summary>
    Private Sub FRM_D31_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim strErrMsg As String = ""
        Dim bErrExit As Boolean = False

        Try
            ' Entry still set while the kick flag is off means the program ID was registered but
            ' the worker did not reach its normal exit. The registration is released so the
            ' program can be started again.
            If m_BgKick_WithWait.IsEntryOk = True AndAlso m_BgKick_WithWait.IsKickOk = False Then
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False
                ' A failure message from the release is appended to the shared kick error text and
                ' strErrMsg is reset, so it is not added a second time in Finally.
                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, strErrMsg)
                If strErrMsg <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                    End If
                    m_BgKick_WithWait.ErrMsg &= strErrMsg
                    strErrMsg = ""
                End If
            End If
            Dim Kousinshori As bgKickType = m_BgKick_WithWait.TaskType

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)                                   '行番号はスタックトレースの一番上
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= strErrMsg
            End If
            If Not bErrExit Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub
#Region " 更新ボタン コールバック処理部 [AfterBgwKousin] "
    '------------------------------------------------------
    '更新ボタン処理
    '   モード別分岐処理
    '------------------------------------------------------
    Private Sub SubAfterKousinBtn()
        ' Final step after a save or a waited launch. The Finally block always restores the
        ' window, focus and error dialogs, even when the result was Err and the mode logic was
        ' skipped.
        Dim strErrMsg As String = ""

        Try
            'データベース更新結果が更新成功以外なら処理を終了する
            Select Case m_BgKousin.Result
                ' Ok and Warikomi both reach the mode changes below; any other result jumps
                ' straight to Finally.
                Case = bgKousinResult.Ok, bgKousinResult.Warikomi   '更新処理成功
                Case Else
                    Exit Try
            End Select

            ' Because of AndAlso, the question is asked only after a successful insert made in
            ' copy-add mode. Yes opens the source slip in Delete_2 mode and skips the normal mode
            ' change.
            If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso _
            m_bCopyAddExMode = True AndAlso _
            m_BgKousin.Result = bgKousinResult.Ok AndAlso _
            MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf & _
            "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf & _
            "　しますので、そこで[更新]ボタンを押せば削除されます。）", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                SubModeQuickEdit_2(g_CopySetting.Old_DATA_NO, MyMode.Delete_2)
            Else
                Select Case m_BgKousin.TaskType
                    ' After an insert the screen returns to an empty Add_1. On Ok, the saved slip
                    ' date becomes the default date and the target data number is reset to 0.
                    Case bgKousinType.DataInsert
                        '追加完了なら、空の追加モードに自動遷移
                        SubChangeMode(MyMode.Add_1)
                        If m_BgKousin.Result = bgKousinResult.Ok Then
                            m_KjnDate.DefaultDenYmd = m_SirNew.DEN_YMD
                            m_Target.DATA_NO = 0
                        End If
                        ' When slip numbers are not typed by hand, a successful insert pre-fills
                        ' the next number without marking the box modified; saving 1205 leaves
                        ' 1206. Focus goes to the first of the order number, job number or
                        ' supplier code boxes that takes tab stops.
                        If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                '連続追加状態なら伝票Noのみ採番して終了後にフォーカスセット
                                With txtDenNo
                                    .Text = CStr(m_SirNew.DEN_NO + 1)
                                    .Modified = False
                                End With
                            End If

                            If txtHtuNo.TabStop Then
                                m_BgKousin.FocusCtl = txtHtuNo
                            ElseIf txtJyuNo.TabStop Then
                                m_BgKousin.FocusCtl = txtJyuNo
                            Else
                                m_BgKousin.FocusCtl = txtSirskCd
                            End If
                        Else
                            m_BgKousin.FocusCtl = txtDenNo
                        End If
                    Case bgKousinType.DataUpdate, bgKousinType.DataUpdate_IkkatuZei
                        ' Auto-unload modes skip the mode change because the form is closed at the
                        ' end of Finally.
                        If m_Mode <> MyMode.QuickEditWithAutoUnload Then
                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtDenNo
                        End If
                    Case bgKousinType.DataDelete, bgKousinType.DataDelete_IkkatuZei
                        If m_Mode <> MyMode.QuickDeleteWithAutoUnload Then
                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtDenNo
                        End If
                End Select
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)                                   '行番号はスタックトレースの一番上
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            'メインメニュー再表示＆操作不能解除
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")

            ' Shown again and re-enabled after FncToTopGamenEx, so the dialogs below have a
            ' visible owner and can take input.
            Me.Show()
            Me.Enabled = True 'FK01.FK01_FncToTopGamenEx()で本フォームがDisableされてしまうため

            Try
                ' A FocusRow other than -1 reopens the grid editor at the remembered cell;
                ' otherwise focus goes to the chosen control, but only if it is enabled. Focus
                ' errors are swallowed so the messages and closing below still run.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If (m_BgKousin.FocusCtl IsNot Nothing) AndAlso m_BgKousin.FocusCtl.Enabled Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' FocusCtl is cleared so a later save does not reuse a stale target.
                m_BgKousin.FocusCtl = Nothing
            Catch ex2 As Exception
            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Kick errors come before this method's own exception. Kick text "A" and local text
            ' "B" give "A", a blank line, then "B" in one dialog.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & strErrMsg
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' After a successful save that left the screen in Edit_1 or Delete_1, an F4 key press
            ' on the slip-number box is simulated.
            If m_bAutoDenpyoBox AndAlso
            m_BgKousin.Result = bgKousinResult.Ok Then
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                End If
            End If

            ' Closing is the last step, so every message above is shown before the form goes away.
            If m_bAutoUnload Then
                Me.Close()
            End If

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 only when the check call reports 0 for the program ID. Every other exit, including
    ''' Cancel, a failed bring-to-front or an exception, leaves the initial -255, with details in
    ''' PO_ErrMsg where the called routines or the Catch supply them.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                                  ByVal PI_TargetPgNm As String, _
                                  ByVal PI_SyoriNm As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        Dim hPgWnd As IntPtr
        Dim nRet As Integer

        CheckHyojiPG = -255 '初期化

        Try
            PO_ErrMsg = ""
            '同じ画面が起動されていないかチェック
            Do
                ' Code 15 means the program is already on screen; it is brought to the front
                ' first.
                nRet = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, hPgWnd, PO_ErrMsg)
                If nRet = 15 Then
                    '指定されたPGIDが表示中の場合 
                    '後続処理を行わない場合は Exit Do
                    '前面表示する場合
                    If FK01.FK01_FncToTopGamen(hPgWnd, PO_ErrMsg) < 0 Then Exit Try
                    ' With no process name the user is only told, and -255 is returned. With a
                    ' name, OK repeats the check, so the loop continues until the other screen is
                    ' closed or Cancel is pressed.
                    If PI_SyoriNm = "" Then
                        MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Try
                    Else
                        '追加で以下のメッセージを表示する
                        Dim strMsg As String
                        strMsg = PI_TargetPgNm & "画面は表示中です。" & _
                        PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                        PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください"
                        If MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            Exit Try
                        End If
                    End If
                ElseIf nRet = 0 Then
                    ' Only code 0 leaves the loop toward success; any code other than 0 or 15 ends
                    ' with failure.
                    Exit Do
                Else
                    Exit Try
                End If
            Loop

            CheckHyojiPG = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            '行番号はスタックトレースの一番上
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally

        End Try

    End Function

    '------------------------------------------------------
    '伝票マスター更新成功時の即時発行起動
    '------------------------------------------------------

#Region " 起動パラメータが何もないマスター起動 [KickMstExe_NoWait] "
    '------------------------------------------------------
    '起動パラメータが何もないマスター起動
    '引数：（I ）マスター名称
    '　　：（I ）マスター画面プログラムID
    '　　：（I ）マスターの実行モジュール名
    '　　：（I ）コード値
    '------------------------------------------------------
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, _
                                  ByVal PI_MstPgId As String, _
                                  ByVal PI_MstExeName As String, _
                                  ByVal PI_Cd As String)

        ' Starts a master-maintenance program without waiting. Steps run in order:
        ' duplicate-screen check, hiding the update screens, program-ID registration, process
        ' start, then handing off to bgwKick_NoWait. Any failure jumps to Finally.
        Dim strErrMsg As String = ""
        Dim nRet As Integer
        Dim strExeFullPath As String = ""
        Dim strExeCmdLine As String = ""
        Dim strPCID As String = ""
        Dim strPGName As String = ""
        Dim bEntryOk As Boolean = False
        Dim bExeStartOk As Boolean = False
        Dim bKickNoWaitOK As Boolean = False

        Try
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
                ' The form stays disabled while the launch is prepared. Finally re-enables it only
                ' on failure, so on success it is still disabled when this method returns. The
                ' command line has six space-separated fields: company code, operator, terminal,
                ' terminal name, a literal 0 and the trimmed code.
                Me.Enabled = False

                'マスターの起動パス
                Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, strExeFullPath)
                '起動パラメータ
                strExeCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & 0 & " " & PI_Cd.Trim()

                '同じPGIDが起動されていないかチェックし、起動中であれば前面表示する。
                '本プロシージャを抜ける時に画面は非表示になる。
                nRet = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg)
                ' An empty process name makes CheckHyojiPG only report an open screen rather than
                ' wait for it to close.
                If nRet <> 0 Then
                    Exit Try
                End If

                '更新画面をすべて非表示にする
                '本プロシージャを抜ける時に全画面表示を行う
                If FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then
                    ' This step is a prerequisite for registration; a negative return stops before
                    ' anything is registered.
                    Exit Try
                End If

                'DBに起動プログラム名をセット
                nRet = FK01.FK01_FncEntry_PGID( _
                    PI_MstPgId, strPCID, strPGName, strErrMsg, False _
                )

                ' A positive code gets a message naming the program and saying another terminal is
                ' running it; a negative code keeps the text returned by the call.
                If nRet <> 0 Then
                    '既に使用中
                    If nRet > 0 Then
                        strErrMsg = "他の端末で 『" & strPGName & "』 が起動されているため、" & vbCrLf & _
                                    "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                    End If
                    Exit Try
                End If
                bEntryOk = True

                'マスターの起動
                If System.Diagnostics.Process.Start(strExeFullPath, strExeCmdLine) Is Nothing Then
                    'ＥＸＥの起動に失敗しました
                    strErrMsg = String.Concat("『", PI_MstPgName, "』の起動に失敗しました。")
                    ' Process.Start returns Nothing when no new process was started, which is
                    ' treated here as a launch failure.
                    Exit Try
                End If
                bExeStartOk = True

                ' Only after the worker has been started is the hand-off recorded, which tells
                ' Finally to leave the window state alone.
                bgwKick_NoWait.RunWorkerAsync()

                bKickNoWaitOK = True
                Exit Try

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            '行番号はスタックトレースの一番上
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name

        Finally

            ' Cleanup runs only when the hand-off did not happen. The registration is released
            ' only if it succeeded but the executable never started; failures before registration
            ' have nothing to undo.
            If bKickNoWaitOK = False Then
                'メインメニュー再表示＆操作不能解除
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                'アプリ起動後にエラーで中断した場合
                If bEntryOk = True AndAlso bExeStartOk = False Then
                    ' strErrMsg is reused for the release result; its earlier text has already
                    ' been shown above.
                    nRet = FK01.FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                    If nRet <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Offers immediate issue of the saved slip after a successful save. It registers and starts
    ''' the issue program like KickMstExe_NoWait, but brings this form up first so the question is
    ''' visible.
    ''' </summary>
    Private Sub Sokuden_NoWait()
        Dim strErrMsg As String = ""
        Dim nRet As Integer
        Dim strPCID As String = ""
        Dim strPGName As String = ""
        Dim bEntryOk As Boolean = False
        Dim bExeStartOk As Boolean = False
        Dim bKickNoWaitOK As Boolean = False

        Try
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Sokuden

                ' Every value of m_nSokudenType falls to Case Else, so the target is always the
                ' program behind C_NYULST_PGID.
                Select Case m_nSokudenType
                    Case Else
                        .TargetPgId = C_NYULST_PGID
                        .TargetPgNm = "入荷伝票"
                        .TargetExeNm = C_NYULST_EXENAME
                End Select

                ' Same redisplay as at the end of SubAfterKousinBtn, so the Yes/No question below
                ' has the form on top as owner.
                FK01.FK01_FncToTopGamenEx(Me.Handle, "")

                Me.Show()

                ' Any answer other than Yes ends quietly with nothing registered. On Yes, the
                ' command line gets seven fields: company, operator, terminal, terminal name, this
                ' window's handle as an integer, a fixed process label and the saved slip's
                ' DATA_NO.
                If MessageBox.Show(m_BgKick_NoWait.TargetPgNm & "を即時発行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If

                '即発行を行うプログラムの起動プロセス名の作成
                Com05.Com05_PathBuild(FK01.gstrExeDirNm, m_BgKick_NoWait.TargetExeNm, m_BgKick_NoWait.ExeFullPath)

                '起動パラメータの作成(スペース区切り)
                '①会社コード, ②入力担当者, ③端末名称, ④端末ID, ⑤メインフォームのハンドル, ⑥処理区分, ⑦データNo,
                m_BgKick_NoWait.ExeCmdLine = String.Concat( _
                                        FK01.gstrKaiCd, _
                                        " ", _
                                        FK01.gstrInpMan, _
                                        " ", _
                                        FK01.gstrTanmatu, _
                                        " ", _
                                        FK01.gstrTanmatuName, _
                                        " ", _
                                        CStr(CInt(Me.Handle)), _
                                        " 仕入即伝 ", _
                                        CStr(m_SirNew.DATA_NO))

                '以下の対象プロシージャを呼び出す
                With m_BgKick_NoWait
                    '即発行を行うPGの多重起動チェックを行う。多重起動されていると知らせる
                    '多重起動されていれば、多重起動している画面を前面表示する
                    nRet = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strErrMsg)
                    ' Passing a process name makes the check ask the user to close an open copy
                    ' and retry, or cancel.
                    If nRet <> 0 Then
                        Exit Try
                    End If


                End With

                '多重起動チェック後、ＤＢ書き込みを行い、以後の起動がないようにする
                '書き込んだ後、この関数中でエラーが発生するようならＤＢの書き込みを解除する
                nRet = FK01.FK01_FncEntry_PGID( _
                                    m_BgKick_NoWait.TargetPgId, _
                                    strPCID, _
                                    strPGName, _
                                    strErrMsg, _
                                    False)

                ' A positive code names the program already running on this or another terminal.
                If nRet <> 0 Then
                    If nRet > 0 Then
                        '他端末で起動中の場合
                        strErrMsg = "他端末もしくは自端末で 『" & strPGName & "』 が起動されているため、" & vbCrLf & _
                                    "この端末で 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
                    End If
                    ' Every registration failure adds a note that the slip can still be issued
                    ' later from the menu.
                    strErrMsg &= vbCrLf & vbCrLf & _
                        "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
                    Exit Try
                End If

                'エントリー成功
                bEntryOk = True

                '①起動プロセスの起動
                If System.Diagnostics.Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine) Is Nothing Then
                    'ＥＸＥの起動に失敗しました
                    strErrMsg = "『" & m_BgKick_NoWait.TargetPgNm & "』の起動に失敗しました。"
                    ' Process.Start returning Nothing counts as failure, and Finally then releases
                    ' the registration.
                    Exit Try
                End If
                bExeStartOk = True

                ' After this hand-off, Finally does no cleanup and the form is left as already
                ' shown.
                bgwKick_NoWait.RunWorkerAsync()

                bKickNoWaitOK = True
                Exit Try

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            '行番号はスタックトレースの一番上
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name

        Finally
            ' Unlike KickMstExe_NoWait, this does not re-enable or redisplay the form, since that
            ' happened before the question; SubAfterKousinBtn runs next in AfterBgwKousin's
            ' Finally.
            If bKickNoWaitOK = False Then

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                'アプリ起動後にエラーで中断した場合
                If bEntryOk = True AndAlso bExeStartOk = False Then
                    ' Releases the program ID only when registration succeeded but no process was
                    ' started, so the issue program can be launched again from the menu.
                    nRet = FK01.FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strErrMsg)
                    If nRet <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

        End Try
    End Sub

#End Region


End Class
