' Saves one payment slip (insert, update or delete) inside a database transaction on a background
' worker, then reports the outcome on the UI thread and may chain external programs for
' simultaneous reconciliation and offsetting. bgwKousin_DoWork writes its result and messages into
' m_BgKousin, which AfterBgwKousin reads once the worker completes. AfterBgwKousin then calls
' DoujiKesi or DoujiSousai; each fills the shared m_BgKick_WithWait state and starts
' bgwKick_WithWait, which launches a child executable and waits for it to exit. AfterBgwKick
' continues the chain: reconciliation first, then one offset launch per remaining m_DoujiSousai
' entry. SubAfterKousinBtn runs whenever a stage starts no further worker, and errors from the
' launch stages accumulate in m_BgKick_WithWait.ErrMsg.
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.MultiRow

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region "各項目処理オーバーライド"
#Region "定数定義"
#End Region
#Region "変数定義"

#End Region

#Region "デリゲートイベント"
    ''' <summary>
    ''' Runs on the worker thread, so it reads controls only through Me.Invoke. Its output is
    ''' m_BgKousin (Result, ErrMsg, SaiWrnMsg, DenNoMsg) plus m_bAutoUnload, which the completion
    ''' handler reads afterwards.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwKousin.DoWork
        Dim PSTS As Integer
        ' bIsBeginTran is True only while a transaction is open and not yet committed. Finally
        ' rolls back exactly when it is still True, so every Exit Try before the commit undoes all
        ' writes made so far in this run.
        Dim bIsBeginTran As Boolean = False
        Dim i As Integer
        bIsBeginTran = False
        Try
            ' A nonzero status means no transaction was opened, so the flag stays False and
            ' Finally attempts no rollback.
            PSTS = FK01.gcnnMain.BeginTrans()
            If PSTS <> 0 Then
                m_BgKousin.Result = bgKousinResult.Err
                m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bIsBeginTran = True

            Select Case m_BgKousin.TaskType
                Case bgKousinType.DataInsert

                    ' Status contract used in every branch: -150 and -100 map to Warikomi, any
                    ' other nonzero value is an error, and 0 is success. Both non-success results
                    ' exit the Try and roll back. The called method fills ErrMsg and SaiWrnMsg
                    ' through its ByRef arguments.
                    PSTS = m_clsSha.InsertOneDenpyo(m_ShaNew, m_BgKousin.MntYmd, False, _
                        m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)

                    If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Try

                    ElseIf PSTS <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Try

                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                        ' The slip-number message is prepared only when the Denno_Hyouji_u
                        ' function setting is on. An empty DenNoMsg suppresses that dialog in
                        ' AfterBgwKousin.
                        If g_Settei.Kinou_ItemValue(SteiDef_Kinou.Denno_Hyouji_u) = True Then
                            m_BgKousin.DenNoMsg = "伝票No[" & CStr(m_ShaNew.DEN_NO) & "]で登録しました。"
                        Else
                            m_BgKousin.DenNoMsg = ""
                        End If
                    End If

                    ' For suppliers whose GAIKOKU_FL is Soto, the D36 link rows are rebuilt. All
                    ' existing rows for this slip's DATA_NO are deleted first, then one row is
                    ' inserted per entry in g_SirDenSelect.SelLst, so links from an earlier save
                    ' are not kept.
                    If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                        With m_ShaNew
                            PSTS = m_clsSha.Delete_D36_SIR_KESI(.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg)
                        End With
                        If PSTS <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Try
                        End If
                        For i = 0 To g_SirDenSelect.SelLst.Count - 1
                            ' Each selected purchase header is locked with its CNTER value before
                            ' it is linked. A -150 or -100 status here also yields Warikomi. Any
                            ' failure inside the loop rolls back the whole transaction, including
                            ' the slip insert above.
                            PSTS = m_clsSha.Lock_D31_SIR_HD( _
                                        m_ShaNew.KAISYA_CD, g_SirDenSelect.SelLst(i).DATA_NO, m_BgKousin.ErrMsg, g_SirDenSelect.SelLst(i).CNTER)
                            If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                                m_BgKousin.Result = bgKousinResult.Warikomi
                                Exit Try
                            ElseIf PSTS <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Try
                            End If
                            ' Links the selected DATA_NO to this slip's DATA_NO. With an empty
                            ' SelLst the loop body never runs, so only the delete above takes
                            ' effect.
                            PSTS = m_clsSha.Insert_D36_SIR_KESI(m_ShaNew.KAISYA_CD, g_SirDenSelect.SelLst(i).DATA_NO, _
                                                                m_ShaNew.DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If PSTS <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Try
                            End If
                        Next i
                    End If

                ' Performs the same insert as DataInsert but without the D36 link rebuild. Both
                ' outcomes set m_bAutoUnload, and on a warning the message gains instructions for
                ' entering the payment later from the menu.
                Case bgKousinType.DataInsert_DoujiSousai
                    PSTS = m_clsSha.InsertOneDenpyo(m_ShaNew, m_BgKousin.MntYmd, False, _
                            m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)

                    If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        ' Set on the warning path as well, even though Finally rolls the insert
                        ' back.
                        m_bAutoUnload = True
                        m_BgKousin.ErrMsg &= vbCrLf & vbCrLf & "この仕入先に対する支払入力を行うには、" & vbCrLf & _
                                 "入金入力画面の終了後に、メニューから支払入力を開き、" & vbCrLf & _
                                 "支払入力の新規登録で、仕入先コードを入力して下さい。"
                        Exit Try
                    ElseIf PSTS <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Try
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                        m_bAutoUnload = True
                    End If

                ' Follows the insert flow. UpdateOneDenpyo is not passed SaiWrnMsg, so this branch
                ' leaves SaiWrnMsg unchanged.
                Case bgKousinType.DataUpdate
                    PSTS = m_clsSha.UpdateOneDenpyo(m_ShaNew, m_BgKousin.MntYmd, False, _
                            m_BgKousin.ErrMsg)

                    If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Try
                    ElseIf PSTS <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Try
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If

                    ' Mirrors the D36 rebuild in the DataInsert branch. Any change to one copy
                    ' needs the same change in the other.
                    If m_Sirsk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                        With m_ShaNew
                            PSTS = m_clsSha.Delete_D36_SIR_KESI(.KAISYA_CD, .DATA_NO, m_BgKousin.ErrMsg)
                        End With
                        If PSTS <> 0 Then
                            m_BgKousin.Result = bgKousinResult.Err
                            Exit Try
                        End If
                        For i = 0 To g_SirDenSelect.SelLst.Count - 1
                            PSTS = m_clsSha.Lock_D31_SIR_HD( _
                                        m_ShaNew.KAISYA_CD, g_SirDenSelect.SelLst(i).DATA_NO, m_BgKousin.ErrMsg, g_SirDenSelect.SelLst(i).CNTER)
                            If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                                m_BgKousin.Result = bgKousinResult.Warikomi
                                Exit Try
                            ElseIf PSTS <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Try
                            End If
                            PSTS = m_clsSha.Insert_D36_SIR_KESI(m_ShaNew.KAISYA_CD, g_SirDenSelect.SelLst(i).DATA_NO, _
                                                                m_ShaNew.DATA_NO, m_BgKousin.MntYmd, m_BgKousin.ErrMsg)
                            If PSTS <> 0 Then
                                m_BgKousin.Result = bgKousinResult.Err
                                Exit Try
                            End If
                        Next i
                    End If

                Case bgKousinType.DataDelete
                    ' Deletion works from m_ShaOld rather than m_ShaNew, and this branch touches
                    ' no D36 link rows.
                    PSTS = m_clsSha.DeleteOneDenpyo(m_ShaOld, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg)

                    If PSTS = -150 OrElse PSTS = -100 Then '警告がある場合
                        m_BgKousin.Result = bgKousinResult.Warikomi
                        Exit Try
                    ElseIf PSTS <> 0 Then
                        m_BgKousin.Result = bgKousinResult.Err
                        Exit Try
                    Else
                        m_BgKousin.Result = bgKousinResult.Ok
                    End If

            End Select

            'トランザクションコミット
            FK01.gcnnMain.Commit()
            ' Clearing the flag right after Commit keeps Finally from rolling back. An exception
            ' in the web report block below therefore sets Result to Err while the saved data
            ' stays committed.
            bIsBeginTran = False

            'ウェブ画面報告書あり運用の場合
            If FK01.gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                ' The report step runs only when the web report option is Ari and the save was
                ' committed with an Ok result.
                If m_BgKousin.Result = bgKousinResult.Ok Then

                    Dim iRet As Integer = 0
                    ' uWRUp is a structure that is initialized before its fields are filled from
                    ' m_ShaNew and m_Sirsk for SubWRUpdateDencho.
                    Dim uWRUp As MDL_FK30_WebReport.gtypWRUploadData
                    uWRUp.initialize()

                    uWRUp.TKbn = "in"
                    uWRUp.DataNo = CStr(m_ShaNew.DATA_NO)
                    uWRUp.DenNo = CStr(m_ShaNew.DEN_NO)
                    uWRUp.DenYmd = m_ShaNew.DEN_YMD
                    uWRUp.TorihikiskCd = m_ShaNew.SIRSK_CD
                    uWRUp.TorihikiskNm1 = m_Sirsk.NM1
                    uWRUp.TorihikiskNm2 = m_Sirsk.NM2
                    ' lblFilePath and chkDenchoUpload belong to the UI thread, so their values are
                    ' read through Me.Invoke with a Func and converted back to String or Boolean.
                    uWRUp.FilePath = CStr(Me.Invoke(New Func(Of String)(Function() lblFilePath.Text.Trim())))
                    uWRUp.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID
                    uWRUp.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM
                    uWRUp.Inpman = FK01.gstrInpMan
                    Dim bDenchoUpload As Boolean = CBool(Me.Invoke(New Func(Of Boolean)(Function() chkDenchoUpload.Checked)))

                    Select Case m_BgKousin.TaskType

                        Case bgKousinType.DataInsert, bgKousinType.DataInsert_DoujiSousai

                            If bDenchoUpload Then
                                With m_ShaNew
                                    For i = 0 To .Bd.Count - 1
                                        With .Bd(i)
                                            If .KousinSiji <> CLS_D81_Sha.enmKouSiji.Del AndAlso
                                               .DelChk = False Then
                                                '合計金額に含まない予定伝票区分
                                                Select Case .DENKU_CD
                                                    Case "311",
                                                         "381"
                                                    Case Else
                                                        uWRUp.GokeiKin += .KIN
                                                End Select
                                            End If
                                        End With
                                    Next
                                End With
                                ' Inserts with the box checked call SubWRUpdateDencho with True
                                ' and the computed total. Unchecked inserts send nothing, and iRet
                                ' stays 0.
                                MDL_FK30_WebReport.SubWRUpdateDencho(uWRUp, True, iRet)
                            End If

                        Case bgKousinType.DataUpdate

                            ' On update, a changed file with the box unchecked, or a cleared file,
                            ' calls SubWRUpdateDencho with False and no total. Otherwise a checked
                            ' box sends a totalled call with True. With neither condition nothing
                            ' is sent.
                            If (m_WRFileChangeFl = True AndAlso
                                bDenchoUpload = False) _
                                OrElse m_WRFileClearFl Then
                                MDL_FK30_WebReport.SubWRUpdateDencho(uWRUp, False, iRet)

                            ElseIf bDenchoUpload Then
                                With m_ShaNew
                                    For i = 0 To .Bd.Count - 1
                                        With .Bd(i)
                                            If .KousinSiji <> CLS_D81_Sha.enmKouSiji.Del AndAlso
                                               .DelChk = False Then
                                                '合計金額に含まない予定伝票区分
                                                Select Case .DENKU_CD
                                                    Case "311",
                                                         "381"
                                                    Case Else
                                                        uWRUp.GokeiKin += .KIN
                                                End Select
                                            End If
                                        End With
                                    Next
                                End With
                                MDL_FK30_WebReport.SubWRUpdateDencho(uWRUp, True, iRet)
                            End If

                        Case bgKousinType.DataDelete
                            ' Delete always calls with False and no total. The descriptive fields
                            ' still come from m_ShaNew, not m_ShaOld.
                            MDL_FK30_WebReport.SubWRUpdateDencho(uWRUp, False, iRet)
                    End Select

                    ' MessageBox needs the UI thread, so the result code is shown via Invoke: 1
                    ' means uploaded, 2 means the published report was disabled, 3 means deleted,
                    ' and any other value (iRet starts at 0) shows nothing.
                    Me.Invoke(New Action(
                        Sub()
                            Select Case iRet
                                Case 1
                                    MessageBox.Show(Me, "電子帳簿をアップロードしました",
                                                    C_GAMEN_NAME,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                Case 2
                                    MessageBox.Show(Me, "公開済みの電子帳簿を無効にしました",
                                                    C_GAMEN_NAME,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                Case 3
                                    MessageBox.Show(Me, "電子帳簿を削除しました",
                                                    C_GAMEN_NAME,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                Case Else
                                    '処理なし

                            End Select
                        End Sub))

                End If

            End If

        Catch oExcept As Exception
            ' Frame 0 of StackTrace(0) is this handler itself, so the message ends with this class
            ' and method name rather than the place where the exception was thrown.
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            m_BgKousin.ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
            m_BgKousin.Result = bgKousinResult.Err

        Finally
            ' Runs after every Exit Try and after exceptions, and rolls back whenever the commit
            ' above has not run.
            If bIsBeginTran Then
                FK01.gcnnMain.RollBack()
                bIsBeginTran = False
            End If

        End Try
    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwKousin.ProgressChanged
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork ends and hands off to the AfterBgwKousin event handled
    ''' below.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgwKousin.RunWorkerCompleted
        RaiseEvent_AfterBgwKousin()
    End Sub
    ''' <summary>
    ''' Shows the save outcome, then starts at most one chained background launch. Finally calls
    ''' SubAfterKousinBtn only when no launch was started; otherwise the launch-completion chain
    ''' calls it later.
    ''' </summary>
    Private Sub FRM_D81_001_AfterBgwKousin(ByRef sender As Object) _
        Handles Me.AfterBgwKousin
        Dim sAfterErrMsg As String = ""
        Dim bAfterEvent As Boolean = False
        Try
            ' 警告ありで処理された場合
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' On failure ErrMsg only gets a fallback text and is not displayed here. No chained
            ' launch starts, so SubAfterKousinBtn still runs from Finally.
            If m_BgKousin.Result <> bgKousinResult.Ok Then
                ' 登録・更新・削除失敗した場合
                ' エラーメッセージの表示
                If m_BgKousin.ErrMsg = "" Then
                    m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

            If m_BgKousin.DenNoMsg <> "" Then
                MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' When reconciliation starts, offsetting is not tried here; AfterBgwKick starts it
            ' once the reconciliation program exits.
            If m_bLetDoujiKsi Then
                bAfterEvent = DoujiKesi(sAfterErrMsg)
                If bAfterEvent Then
                    Exit Try
                End If
            End If
            ' If reconciliation was not requested or did not start, offsetting is tried directly.
            ' Its error is appended to any reconciliation error with a blank line between them.
            If m_nLetDoujiSousai Then
                Dim sSousaiErrMsg As String = ""
                bAfterEvent = DoujiSousai(sSousaiErrMsg)
                If sSousaiErrMsg <> "" Then
                    If sAfterErrMsg <> "" Then
                        sAfterErrMsg &= vbCrLf & vbCrLf
                    End If
                    sAfterErrMsg &= sSousaiErrMsg
                End If
            End If

        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sAfterErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name

        Finally
            ' Errors from this stage are merged into m_BgKick_WithWait.ErrMsg, not
            ' m_BgKousin.ErrMsg, with a blank line after any earlier text.
            If sAfterErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= sAfterErrMsg
            End If
            If bAfterEvent = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after bgwKick_WithWait has been started. On False, PO_ErrMsg says why, and
    ''' the caller finishes the update itself.
    ''' </summary>
    Private Function DoujiKesi(ByRef PO_ErrMsg As String) As Boolean
        DoujiKesi = False
        Dim sPgId As String = ""
        Dim sPgName As String = ""
        Dim sSyoriNm As String = ""

        Dim PSTS As Integer
        Try
            PO_ErrMsg = ""

            ' Initialize resets the shared launch state before the target program, name and exe
            ' are set for KickKsi.
            With m_BgKick_WithWait
                .Initialize()
                .TaskType = bgKickType.KickKsi
                .TargetPgId = C_SHAKSI_PGID
                .TargetPgNm = "個別支払消込"
                .TargetExeNm = C_SHAKSI_EXENAME
            End With
            ' Brings this form to the front before any dialog that CheckHyojiPG may show.
            FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()

            Com05_PathBuild(gstrExeDirNm, C_SHAKSI_EXENAME, m_BgKick_WithWait.ExeFullPath)
            ' The process name on the command line tells the child whether the slip was edited
            ' (Edit_2) or newly registered.
            If m_Mode = MyMode.Edit_2 Then
                sSyoriNm = "支払修正時同時消込"
            Else
                sSyoriNm = "支払登録時同時消込"
            End If
            ' Arguments are joined with single spaces and no quoting, in a fixed order that ends
            ' with this window's handle, the process name and DATA_NO.
            m_BgKick_WithWait.ExeCmdLine = gstrKaiCd _
                                           & " " & gstrInpMan _
                                           & " " & gstrTanmatu _
                                           & " " & gstrTanmatuName _
                                           & " " & CStr(Me.Handle) _
                                           & " " & sSyoriNm _
                                           & " " & m_ShaNew.DATA_NO
            ' A nonzero status covers a user cancel, a failed bring-to-front or another check
            ' result; PO_ErrMsg may be empty in those cases.
            PSTS = CheckHyojiPG(m_BgKick_WithWait.TargetPgId, m_BgKick_WithWait.TargetPgNm, _
                    "同時消込処理", PO_ErrMsg)
            If PSTS <> 0 Then
                Exit Function
            End If
            '何もしていない状態で単体起動するのとは異なり
            '自分を起動済み状態でのPG同士の同時起動扱いとする
            '特段排他はなし
            PSTS = FK01_FncEntry_PGID(m_BgKick_WithWait.TargetPgId, sPgId, sPgName, PO_ErrMsg, False)
            ' A positive status from the registration means the program is already registered
            ' elsewhere, and sPgName names it. Both positive and negative statuses add advice to
            ' re-save the slip to retry.
            If PSTS <> 0 Then
                If PSTS > 0 Then
                    PO_ErrMsg = "他端末もしくは自端末で 『" & sPgName & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『個別支払消込』 を起動することはできません。"
                End If
                PO_ErrMsg &= vbCrLf & vbCrLf & _
                                "個別支払消込を行うには、再度この支払伝票を修正更新して下さい。"
                Exit Function
            End If

            ' IsEntryOk records that the registration succeeded, so AfterBgwKick can release it
            ' with FK01_FncClear_PGID if the process fails to start.
            m_BgKick_WithWait.IsEntryOk = True
            bgwKick_WithWait.RunWorkerAsync()
            DoujiKesi = True

        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' Launches the next offset target in m_DoujiSousai, one per call. DoujiSousaiIdx persists in
    ''' m_BgKick_WithWait between calls, and the function returns True only when a worker was
    ''' started.
    ''' </summary>
    Private Function DoujiSousai(ByRef PO_ErrMsg As String) As Boolean
        DoujiSousai = False
        Dim sPgId As String = ""
        Dim sPgName As String = ""
        Dim PSTS As Integer
        Try
            PO_ErrMsg = ""
            ' An index of zero or less starts a new sequence: launch state is reset for KickNyk
            ' and the command line is built once. Later calls reuse it, and DoWork appends the
            ' customer code for the current index.
            If m_BgKick_WithWait.DoujiSousaiIdx <= 0 Then
                With m_BgKick_WithWait
                    .Initialize()
                    .TaskType = bgKickType.KickNyk
                    .TargetPgId = C_NYKINP_PGID
                    .TargetPgNm = "入金入力"
                    .TargetExeNm = C_NYKINP_EXENAME
                    .DoujiSousaiIdx = 0
                End With
                Com05_PathBuild(gstrExeDirNm, C_NYKINP_EXENAME, m_BgKick_WithWait.ExeFullPath)
                m_BgKick_WithWait.ExeCmdLine = gstrKaiCd _
                                               & " " & gstrInpMan _
                                               & " " & gstrTanmatu _
                                               & " " & gstrTanmatuName _
                                               & " " & CStr(Me.Handle) _
                                               & " " & "支払同時入金相殺" _
                                               & " " & m_ShaNew.DATA_NO
            End If
            ' The index advances before use, so entries 1 through Length-1 are launched and entry
            ' 0 never is. For Length 3, calls launch entry 1, then entry 2, and the third call
            ' finds 2 > 1 and returns False. With Length 1 or less nothing runs.
            While m_BgKick_WithWait.DoujiSousaiIdx <= m_DoujiSousai.Length - 2
                m_BgKick_WithWait.DoujiSousaiIdx += 1
                '最前面へ
                FK01_FncToTopGamenEx(Me.Handle, "")
                Me.Show()

                PSTS = CheckHyojiPG(m_BgKick_WithWait.TargetPgId, m_BgKick_WithWait.TargetPgNm, _
                        "同時相殺処理", PO_ErrMsg)
                If PSTS <> 0 Then
                    ' Setting 256 ends the sequence. It skips re-initialization and, for any array
                    ' shorter than 258 entries, fails the While test on later calls.
                    m_BgKick_WithWait.DoujiSousaiIdx = 256
                    Exit Function
                End If
                '何もしていない状態で単体起動するのとは異なり
                '自分を起動済み状態でのPG同士の同時起動扱いとする
                '特段排他はなし
                PSTS = FK01_FncEntry_PGID(m_BgKick_WithWait.TargetPgId, sPgId, sPgName, PO_ErrMsg, False)
                ' On a registration failure the advice points to the menu's payment-receipt entry,
                ' and the same stop marker is set.
                If PSTS <> 0 Then
                    If PSTS > 0 Then
                        PO_ErrMsg = "他端末もしくは自端末で 『" & sPgName & "』 が起動されているため、" & vbCrLf & _
                                    "この端末で 『入金入力』 を起動することはできません。"
                    End If
                    PO_ErrMsg &= vbCrLf & vbCrLf & _
                                    "同時相殺できませんので、後で[メニュー]→[入金入力]で処理して下さい。"
                    m_BgKick_WithWait.DoujiSousaiIdx = 256
                    Exit Function
                End If

                ' Exit While limits each call to one launch. The next call comes from AfterBgwKick
                ' after this process exits.
                m_BgKick_WithWait.IsEntryOk = True
                bgwKick_WithWait.RunWorkerAsync()
                DoujiSousai = True
                Exit While
            End While

        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
            ' An exception also stops the sequence, so AfterBgwKick cannot loop on a failing
            ' entry.
            m_BgKick_WithWait.DoujiSousaiIdx = 256
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 once the target program is not displayed. While it is displayed and the user
    ''' presses OK, the loop brings it forward and checks again, so the user can close it and retry.
    ''' Cancel, a blank PI_SyoriNm, a failed bring-to-front, any other status and exceptions all
    ''' return -255.
    ''' </summary>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                       ByVal PI_TargetPgNm As String, _
                       ByVal PI_SyoriNm As String, _
                       ByRef PO_ErrMsg As String) As Integer
        CheckHyojiPG = -255
        Dim nPG_Handle As IntPtr
        Dim lRet As Integer
        Try
            PO_ErrMsg = ""
            Do
                '既存の起動済みPGが表示中かチェック
                lRet = FK01_FncCheckHyojiPG(PI_TargetPgId, nPG_Handle, PO_ErrMsg)
                ' Status 15 is the displayed case; the running program's window handle comes back
                ' in nPG_Handle.
                If lRet = 0 Then
                    Exit Do
                ElseIf lRet = 15 Then
                    '表示中のPGを最前面に
                    If FK01_FncToTopGamen(nPG_Handle, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                    If PI_SyoriNm = "" Then
                        MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Function
                    Else
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & _
                           PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & _
                           PI_SyoriNm & _
                           "をしない場合は「キャンセル」をクリックしてください", C_GAMEN_NAME, _
                           MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                            Exit Function
                        End If
                    End If
                Else
                    Exit Function
                End If
            Loop
            CheckHyojiPG = 0
        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        End Try
        Exit Function

    End Function
    ''' <summary>
    ''' Runs on the worker thread and blocks it until the child exits, so RunWorkerCompleted fires
    ''' only after the child program closes.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwKick_WithWait.DoWork
        Dim sErrMsg As String = ""
        Try
            '起動処理
            Dim sExeCmdLine As String

            sExeCmdLine = m_BgKick_WithWait.ExeCmdLine
            Select Case m_BgKick_WithWait.TaskType
                Case bgKickType.KickNyk
                    ' For offsetting, the TOKSK_CD of the current m_DoujiSousai entry is appended
                    ' as the last argument, after DATA_NO.
                    sExeCmdLine = sExeCmdLine _
                        & " " & m_DoujiSousai(m_BgKick_WithWait.DoujiSousaiIdx).TOKSK_CD
            End Select

            Using objProee As Process = System.Diagnostics.Process.Start( _
                                                    m_BgKick_WithWait.ExeFullPath, sExeCmdLine)
                ' IsKickOk is set only after Start returns. If Start throws, IsEntryOk stays True
                ' with IsKickOk False, which AfterBgwKick treats as a failed launch.
                m_BgKick_WithWait.IsKickOk = True

                objProee.WaitForExit()
            End Using
            ' After a normal exit both flags are cleared, so AfterBgwKick skips its release step.
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name
        Finally
            ' Errors are appended rather than overwritten, so messages from earlier stages of the
            ' chain are kept.
            If sErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= sErrMsg
            End If
        End Try
    End Sub
    Private Sub bgwKick_WithWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwKick_WithWait.ProgressChanged
    End Sub
    Private Sub bgwKick_WithWait_RunWorkerCompleted(sender As Object, _
            e As System.ComponentModel.RunWorkerCompletedEventArgs) _
            Handles bgwKick_WithWait.RunWorkerCompleted
        ' Hands off to the AfterBgwKick event, handled below on the UI thread.
        RaiseEvent_AfterBgwKick()
    End Sub
    ''' <summary>
    ''' Continues the chain after a launched program ends. It releases the registration if the
    ''' launch failed, starts offsetting after reconciliation when requested, or moves to the next
    ''' offset entry. SubAfterKousinBtn runs whenever nothing further was started.
    ''' </summary>
    Private Sub FRM_D81_001_AfterBgwKick(ByRef sender As Object) _
        Handles Me.AfterBgwKick
        Dim sAfterErrMsg As String = ""
        Dim bAfterEvent As Boolean = False
        Try
            If m_BgKick_WithWait.IsEntryOk AndAlso _
               m_BgKick_WithWait.IsKickOk = False Then
                '起動するところにまで到達していて
                ' かつ、起動に失敗したら
                ' 明示的に閉じる
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False
                ' Releases the program registration made by FK01_FncEntry_PGID, because no child
                ' process ever ran to use it.
                FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, sAfterErrMsg)
                ' A failed offset launch ends the chain here. Finally appends any release error
                ' and calls SubAfterKousinBtn, leaving later entries unlaunched.
                If m_BgKick_WithWait.TaskType = bgKickType.KickNyk Then
                    ' 入金入力起動失敗時
                    Exit Try
                End If
                ' For a failed reconciliation launch, the release error is merged now and the
                ' local is cleared before sAfterErrMsg is passed to DoujiSousai, which overwrites
                ' it.
                If sAfterErrMsg <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                    End If
                    m_BgKick_WithWait.ErrMsg &= sAfterErrMsg
                    sAfterErrMsg = ""
                End If
            End If

            Select Case m_BgKick_WithWait.TaskType
                Case bgKickType.KickKsi
                    ' After reconciliation, offsetting starts only if it was requested; otherwise
                    ' Finally calls SubAfterKousinBtn.
                    If m_nLetDoujiSousai Then
                        bAfterEvent = DoujiSousai(sAfterErrMsg)
                        If bAfterEvent Then
                            Exit Try
                        End If
                    End If
                Case bgKickType.KickNyk
                    ' Each completed offset launch asks for the next entry. DoujiSousai returns
                    ' False once the index passes the end, which lets Finally call
                    ' SubAfterKousinBtn.
                    bAfterEvent = DoujiSousai(sAfterErrMsg)
            End Select

        Catch oExcept As Exception
            Dim objStackTrace As New StackTrace(0)
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            sAfterErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                objStackFrame.GetMethod.Name

        Finally
            ' Merges this stage's error into the shared message with a blank-line separator, just
            ' as the other stages do.
            If sAfterErrMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= sAfterErrMsg
            End If
            If bAfterEvent = False Then
                SubAfterKousinBtn()
            End If
        End Try
    End Sub

#End Region
#End Region

End Class
