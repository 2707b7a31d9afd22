' Moves a deposit from one receipt slip to others and opens a related program without waiting for
' it. MakeNyuknList turns each row of dtSeqsk into m_NykList entries, using SetNyukinHeader for
' new slips. bgwKousin then writes m_NykList inside a transaction that holds a lock on the source
' slip. Its completion raises AfterBgwKousin, which ends in SubAfterKousinBtn to restore the
' screen and show messages. m_BgKousin carries the result and messages from the worker thread to
' the UI thread, so MakeNyuknList must run before the worker starts. KickMstExe_NoWait starts the
' other program, and bgwKick_NoWait polls C14_ACTIVE_PG through ReadPgHandle until the program's
' row appears or the wait runs out.
Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

#Region "Structures"
    ''' <summary>
    ''' Holds only a DATA_NO; Initialize puts it back to 0.
    ''' </summary>
    Private Structure typTarget
        Public DATA_NO As Integer

        Public Sub Initialize()
            DATA_NO = 0
        End Sub
    End Structure

    ''' <summary>
    ''' The worker fills Result and the messages, and the UI-thread handlers read them. Initialize
    ''' sets Result to Err, so a run that never sets Result counts as a failure. FocusRow -1 means
    ''' no spread cell gets focus back, and FocusCtl is used instead.
    ''' </summary>
    Private Structure typBgKousinInfo
        Public TaskType As bgKousinType
        Public MntYmd As String

        Public Result As bgKousinResult
        Public ErrMsg As String
        Public SaiWrnMsg As String

        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control

        Public Sub Initialize()
            TaskType = bgKousinType.Empty
            MntYmd = ""
            Result = bgKousinResult.Err
            ErrMsg = ""
            SaiWrnMsg = ""
            FocusRow = -1
            FocusCol = -1
            FocusCtl = Nothing
        End Sub
    End Structure

    Partial Private Structure typBgKickInfo
        ''' <summary>
        ''' KickMstExe_NoWait fills this and the bgwKick_NoWait handlers read it. In the completion
        ''' handler, TaskType decides whether the form is enabled again.
        ''' </summary>
        Public TaskType As bgKickType

        Public TargetPgId As String
        Public TargetPgNm As String
        Public TargetExeNm As String

        Public ExeFullPath As String
        Public ExeCmdLine As String

        Public DoujiSousaiIdx As Integer
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String
    End Structure
#End Region


#Region "Variables"
    ' 権限区分

#End Region

#Region "Functions"
    ' 入金処理用のリスト作成
    Private Function MakeNyuknList(ByRef PO_ErrMsg As String) As Integer

        ' Every Exit Try leaves RTN_ERR; only a pass through the whole loop reaches RTN_OK.
        Dim ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' The list is cleared first so a rerun does not keep entries from the last run. After
            ' a failure it still holds whatever was added before the failing row.
            m_NykList.Clear()

            ' Each row adds zero, one or two headers, Add first and then Del. For example, a row
            ' with FURIKAE_KIN 5000 and KO_DATA_NO 12 adds a new slip for 5000, then slip 12
            ' marked for deletion.
            For ii As Integer = 0 To dtSeqsk.Rows.Count - 1
                Dim dr As DataRow = dtSeqsk.Rows(ii)

                '振替金があれば新行追加
                If CDec(dr("FURIKAE_KIN")) <> 0 Then
                    ' A new slip gets exactly one detail line, and the header fields come from
                    ' SetNyukinHeader for this row index.
                    Dim Hd As New ReceiptDataAccess.ReceiptHeader
                    Hd.Initialize()

                    Dim Bd As New ReceiptDataAccess.ReceiptDetail
                    Bd.Initialize()

                    '登録情報セット
                    If SetNyukinHeader(ii, dr, Hd, PO_ErrMsg) <> RTN_OK Then
                        Exit Try
                    End If

                    ' 入金データ
                    Bd.MEI_SEQ = 1                      ' 明細通番
                    ' The whole amount goes into KIN and ZEIOFF, with rate and ZEI at 0, so the
                    ' line carries no tax split.
                    Bd.LINE_NO = 1                      ' 行番
                    Bd.DENKU_CD = "660"                 ' 伝区
                    Bd.KIN = dr("FURIKAE_KIN")      ' 金額
                    Bd.KAZEI_CD = ""                    ' 課税区分 
                    Bd.ZEIRIT = 0                       ' 税率　
                    Bd.ZEIOFF = Bd.KIN                  ' 外税金　
                    Bd.ZEI = 0                          ' 内税金 
                    Bd.INPMAN = gstrInpMan              ' 入力担当
                    Bd.CNTER = -1
                    Bd.KousinSiji = ReceiptDataAccess.EditKind.Add

                    ' The detail is attached before the header goes into m_NykList, so the list
                    ' only ever holds complete slips.
                    Hd.Details.Add(Bd)
                    m_NykList.Add(Hd)

                End If

                ' 入金連携データがあればDEL行追加
                If CInt(dr("KO_DATA_NO")) <> 0 Then
                    Dim Hd As New ReceiptDataAccess.ReceiptHeader
                    Hd.Initialize()

                    Dim Bd As New ReceiptDataAccess.ReceiptDetail
                    Bd.Initialize()

                    ' Reads the existing slip numbered KO_DATA_NO into Hd; when it fails,
                    ' PO_ErrMsg comes from the callee or from the text below.
                    If m_clsNyk.GetOneDenpyo(dr("KO_DATA_NO"), Hd, PO_ErrMsg, False) <> RTN_OK Then
                        ' Only a slip that is no longer there (15) comes back without a message.
                        If PO_ErrMsg = "" Then PO_ErrMsg = "指定された入金伝票は既に削除されています。" & vbCrLf & "（入金データヘッダ　データNo[" & CStr(dr("KO_DATA_NO")) & "]）"
                        Exit Try
                    End If

                    ' The header and its first detail are both marked Del.
                    Hd.KousinSiji = ReceiptDataAccess.EditKind.Del

                    Bd = Hd.Details(0)
                    Bd.KousinSiji = ReceiptDataAccess.EditKind.Del

                    ' Bd goes back in by removing the first entry and appending Bd, so the marked
                    ' detail ends up last. Details A,B become B,A, with A marked Del and B
                    ' unchanged.
                    Hd.Details.RemoveAt(0)      ' 1行目を一旦削除
                    Hd.Details.Add(Bd)

                    m_NykList.Add(Hd)


                End If

            Next

            ret = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the class and method
            ' name to the exception text; the other catch blocks here do the same.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return (ret)

    End Function

    ' 登録情報の設定
    Private Function SetNyukinHeader(ByVal PI_rowNo As Integer, _
                                ByRef PI_dr As DataRow, _
                                ByRef PO_Hd As ReceiptDataAccess.ReceiptHeader, _
                                ByRef PO_ErrMsg As String) As Integer

        ' Returns RTN_OK only when every field is set. When the settlement date cannot be worked
        ' out, it returns RTN_ERR and PO_ErrMsg may stay empty.
        Dim ret As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' Clears the header again, so anything the caller put in PO_Hd before the call is
            ' lost.
            PO_Hd.Initialize()

            PO_Hd.KAISYA_CD = gstrKaiCd

            ' SETL_YMD is worked out from m_Joken.DenYmd_Moto. Only -100 gets a message for the
            ' user; any other failure exits with an empty PO_ErrMsg.
            Dim calcRet As Integer = FK01_CalcKessanYmd(m_Joken.DenYmd_Moto, PO_Hd.SETL_YMD)
            If calcRet <> RTN_OK Then
                If calcRet = -100 Then          ' 指定日付が販売年度情報のテーブルに存在しない
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf _
                    & "入金日に登録することはできません。"
                End If
                Exit Try
            End If

            FK01_CalcMonSimYmd(m_Joken.DenYmd_Moto, PO_Hd.MON_SIMYMD)
            ' ↑の関数の戻り値については、以前はチェックしていたが、前項で既にしているので不要と判断


            PO_Hd.DEN_YMD = m_Joken.DenYmd_Moto    ' 伝票日付
            ' Every slip built here points back to the source slip through its DATA_NO.
            PO_Hd.FURI_OYA_DATA_NO = m_NykMoto.DATA_NO
            ' Both the SEQSK and TOKSK codes take the row's SEQSK_CD.
            PO_Hd.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim
            PO_Hd.TOKSK_CD = CStr(PI_dr("SEQSK_CD")).Trim
            ' Row 0 must be the source slip, because its staff, section and field codes come from
            ' m_NykMoto and not from the row. Reordering dtSeqsk would change which slip gets
            ' them.
            If PI_rowNo = 0 Then                        ' 振替元伝票
                PO_Hd.TAN_CD = m_NykMoto.TAN_CD         ' 担当
                PO_Hd.BUKA_CD = m_NykMoto.BUKA_CD       ' 部課
                PO_Hd.JIGYOU_CD = m_NykMoto.JIGYOU_CD   ' 分野
            Else                                        ' 振替先伝票
                PO_Hd.TAN_CD = CStr(PI_dr("EIG_TNT_CD")).Trim    ' 担当
                PO_Hd.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim      ' 部課
                PO_Hd.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim  ' 分野
            End If

            PO_Hd.SIME_YMD = CStr(PI_dr("SIME_YMD_NEW")).Trim    ' 締日（変更後）
            PO_Hd.DENH_FL = 0                          ' 一般伝票
            PO_Hd.INPMAN = gstrInpMan
            PO_Hd.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
            PO_Hd.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
            ' DATA_NO and DEN_NO stay 0 on a slip marked Add.
            PO_Hd.DATA_NO = 0
            PO_Hd.DEN_NO = 0
            PO_Hd.TENSO_FL = genmTensoFl.Mi
            PO_Hd.SEIQ_FL = genmSeiqFl.Mi
            ' Taken from the row without conversion, unlike the trimmed string columns above.
            PO_Hd.CNTER_Tok = PI_dr("CNTER_Tok")
            PO_Hd.KousinSiji = ReceiptDataAccess.EditKind.Add


            ret = RTN_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return ret

    End Function

#End Region

#Region "BackgroundWorker"
    ''' <summary>
    ''' Runs on the worker thread and reports only through m_BgKousin, because it must not touch
    ''' controls.
    ''' </summary>
    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork

        Dim ret As Integer
        Dim bIsOpenTrans As Boolean = False

        Try
            ' If the transaction cannot start, nothing has been locked or written, and the Finally
            ' block skips the rollback.
            If gcnnMain.BeginTrans() <> RTN_OK Then
                m_BgKousin.Result = bgKousinResult.Err
                m_BgKousin.ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Sub
            End If
            ' From here, every Exit Sub and every exception passes through Finally, which rolls
            ' back unless Commit was reached.
            bIsOpenTrans = True

            ' Locks the source slip, using its CNTER. The callee fills ErrMsg first, and a hint is
            ' then added to that text.
            ret = m_clsNyk.Lock_D71_NYUKN_HD(m_NykMoto.KAISYA_CD, m_NykMoto.DATA_NO, m_BgKousin.ErrMsg, m_NykMoto.CNTER)
            If ret <> RTN_OK Then
                If ret = RTN_USEDBYOTHER Then
                    m_BgKousin.ErrMsg &= vbCrLf & vbCrLf & _
                                         "取消ボタンを押して、再度検索実行してください。"
                Else
                    m_BgKousin.ErrMsg &= vbCrLf & vbCrLf & _
                                         "振替元入金伝票のロックに失敗しました"
                End If
                m_BgKousin.Result = bgKousinResult.Err
                Exit Sub
            End If

            ' Writes all of m_NykList as one unit with MntYmd. A warning or RTN_USEDBYOTHER
            ' becomes Warikomi and leaves without commit, so Finally rolls back every entry.
            ret = m_clsNyk.WriteFromList(m_NykList, m_BgKousin.MntYmd, False, m_BgKousin.ErrMsg, m_BgKousin.SaiWrnMsg)
            If ret = RTN_WARN Or ret = RTN_USEDBYOTHER Then
                m_BgKousin.Result = bgKousinResult.Warikomi
                Exit Sub
            ElseIf ret <> RTN_OK Then
                m_BgKousin.Result = bgKousinResult.Err
                Exit Sub
            Else
                m_BgKousin.Result = bgKousinResult.Ok
            End If

            ' Commit happens only on RTN_OK. The flag is then cleared so Finally does not also
            ' roll back.
            gcnnMain.Commit()
            bIsOpenTrans = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKousin.ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            m_BgKousin.Result = bgKousinResult.Err
        Finally
            If bIsOpenTrans Then
                gcnnMain.RollBack()
                bIsOpenTrans = False
            End If
        End Try


    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' Passes completion on as an event, so the follow-up runs in FRM_D06_001_AfterBgwKousin.
    ''' </summary>
    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted
        ' 終了処理を発生
        ' （コントロールのイベントを使用（as蓄積PG）し、
        '   呼び出し元で終了処理を受ける。それ以外はここで処理）
        RaiseEvent_AfterBgwKousin()
    End Sub

    Private Sub FRM_D06_001_AfterBgwKousin(ByRef sender As Object) Handles Me.AfterBgwKousin
        Try

            ' The warning from WriteFromList is shown first, whatever the result was.
            If m_BgKousin.SaiWrnMsg <> "" Then
                MessageBox.Show(m_BgKousin.SaiWrnMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Any result other than Ok gets a message, so SubAfterKousinBtn always has something
            ' to show for a failure.
            If m_BgKousin.Result <> bgKousinResult.Ok AndAlso m_BgKousin.ErrMsg = "" Then
                m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。"
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            Dim msg As String = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Runs even if the code above throws, so the form is always enabled again after an
            ' update.
            SubAfterKousinBtn()

        End Try
    End Sub

    ' 画面表示チェック処理
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, _
                                  ByVal PI_TargetPgNm As String, _
                                  ByVal PI_SyoriNm As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Returns RTN_OK only when FK01_FncCheckHyojiPG returns RTN_OK, possibly after the user
        ' has closed the target screen and pressed OK.
        Dim ret As Integer = RTN_ERR
        Dim hWnd As IntPtr

        Try
            PO_ErrMsg = ""

            ' The check repeats each time the user answers OK, until the target screen is no
            ' longer found or the user cancels.
            Do

                Dim chkRet As Integer = FK01_FncCheckHyojiPG(PI_TargetPgId, hWnd, PO_ErrMsg)

                Select Case chkRet

                    Case RTN_OK
                        ' 参照先の画面は表示されていない
                        Exit Do

                    Case RTN_USINGOTHERPG
                        ' 最前面の画面が参照先の画面ではなかった場合

                        ' メニューに戻る
                        If FK01_FncToTopGamen(hWnd, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                        ' With an empty PI_SyoriNm there is no retry: the user is told and the
                        ' check fails. KickMstExe_NoWait always passes an empty value.
                        If PI_SyoriNm = "" Then
                            Dim msg As String = PI_TargetPgNm & "画面は表示中です。"

                            MessageBox.Show(msg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Try
                        End If

                        Dim answer = MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" _
                                                     & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCr & vbLf _
                                                     & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください" _
                                                     , "入金振替処理", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                        If answer = DialogResult.Cancel Then
                            Exit Try
                        End If

                    ' Any other code fails, keeping the PO_ErrMsg set by the check.
                    Case Else
                        Exit Try

                End Select

            Loop

            ret = RTN_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Runs on the UI thread after every update. It goes back to condition mode only for Ok or
    ''' Warikomi; after Err the form stays in its current mode so the input can be fixed.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim OutErrMsg As String = ""

        Try

            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    SubChangeMode(MyMode.Joken)

                    m_BgKousin.FocusCtl = txtDenNo

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            Dim msg As String = ex.Message & vbCrLf & vbCrLf _
                              & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            OutErrMsg = msg

        Finally
            ' The form is brought to the front and enabled before focus is set, because a disabled
            ' control cannot take focus.
            FK01_FncToTopGamenEx(Me.Handle, "")

            Me.Show()
            Me.Enabled = True

            Try
                ' A spread cell is preferred over FocusCtl. A control that has been disabled is
                ' skipped, and errors while setting focus are ignored so the messages below still
                ' appear.
                If m_BgKousin.FocusRow <> -1 Then
                    'オートフィルタフッタ用
                    HideEditor(False)
                    EntrySpread.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    If m_BgKousin.FocusCtl IsNot Nothing Then
                        If m_BgKousin.FocusCtl.Enabled Then
                            m_BgKousin.FocusCtl.Focus()
                        End If
                    End If
                End If
                ' Cleared so a later run does not focus a control left over from this one.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try


            ' Messages are shown after focus has been restored, the worker's message first.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If OutErrMsg <> "" Then
                MessageBox.Show(OutErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

#Region "Spreadイベント"

    ''' <summary>
    ''' Any cell opens the program only when FK01_Kengen_CanUse allows m_nKyokaKbn_SeqSui.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles EntrySpread.CellDoubleClick

        If FK01_Kengen_CanUse(m_nKyokaKbn_SeqSui) Then
            KickMstExe_NoWait("請求推移表", C_SEQSUI_PGID, C_SEQSUI_EXENAME, "")
        End If
    End Sub
    ' プログラムの起動(ノーウェイト)
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)

        ' Only one thing can still be pending at the end: the worker that was started, the entry
        ' that was registered, or nothing. The Finally block uses the flags below to undo whatever
        ' is left.
        Dim ErrMsg As String = ""
        Dim ret As Integer

        Dim ExeFullPath As String = ""
        Dim ExeCmdLine As String = ""

        Dim DoujiCd As String = ""
        Dim DoujiSousai As String = ""
        Const DoujiSousaiIdx As Integer = 0

        Dim bEntryFlg As Boolean = False
        Dim bKickFlg As Boolean = False

        Dim bTaskCreateFlg As Boolean = False

        Try
            Dim objProcess As Process

            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId

            End With

            ' From here, either Finally or bgwKick_NoWait_RunWorkerCompleted enables the form
            ' again, depending on whether the worker started.
            Me.Enabled = False      'マスター起動中は操作できないようにする。

            Com05_PathBuild(gstrExeDirNm, PI_MstExeName, ExeFullPath)

            ' Only C_SEQSUI_PGID gets a command line; any other ID starts with an empty one.
            Select Case PI_MstPgId
                Case C_SEQSUI_PGID
                    ' Seven fields joined by single spaces, with DoujiSousaiIdx always 0. The
                    ' slashes are removed from lblDenSimeYmd before Com06_DDto99, and a value
                    ' containing a space would split into extra fields.
                    ExeCmdLine = gstrKaiCd _
                               & " " _
                               & gstrInpMan _
                               & " " _
                               & gstrTanmatu _
                               & " " _
                               & gstrTanmatuName _
                               & " " _
                               & CStr(DoujiSousaiIdx) _
                               & " " _
                               & lblNyukinGrpKbn.Text _
                               & " " _
                               & Com06_DDto99(lblDenSimeYmd.Text.Replace("/", ""))
            End Select

            ' 画面表示ﾁｪｯｸ処理
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", ErrMsg) <> RTN_OK Then
                Exit Sub
            End If

            ' 本画面を最前面に移動（アクティブにする）
            If FK01_FncToTopGamen(Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' A positive result means another terminal is running DoujiSousai. A negative one
            ' keeps the callee's ErrMsg.
            ret = FK01_FncEntry_PGID(PI_MstPgId, DoujiCd, DoujiSousai, ErrMsg, False)
            If ret <> 0 Then
                If ret > 0 Then
                    '他で起動されている場合
                    ErrMsg = "他の端末で 『" & DoujiSousai & "』 が起動されているため、" & vbCrLf _
                           & "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Set only after the entry exists, so Finally clears the entry only if it was really
            ' made.
            bEntryFlg = True

            ' プロセス起動（コマンドライン有り）
            objProcess = System.Diagnostics.Process.Start(ExeFullPath, ExeCmdLine)
            If objProcess Is Nothing Then
                ErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            End If

            bKickFlg = True
            ' Releases only the Process object; the started program keeps running.
            objProcess.Dispose()

            ' If the worker is already busy, RunWorkerAsync throws, bTaskCreateFlg stays False and
            ' Finally enables the form again.
            bgwKick_NoWait.RunWorkerAsync()
            bTaskCreateFlg = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                   & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' When the worker did not start, the form is enabled here. An entry made without a
            ' started process is cleared so the program ID is not left taken.
            If bTaskCreateFlg = False Then
                FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True

                If ErrMsg <> "" Then
                    MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If


                If bEntryFlg AndAlso bKickFlg = False Then
                    ret = FK01_FncClear_PGID(PI_MstPgId, ErrMsg)
                    If ret <> 0 Then
                        MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Waits on the worker thread for the started program's row in C14_ACTIVE_PG, so the UI thread
    ''' stays free.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Dim lCounter As Integer

        Try

            e.Result = RTN_ERR
            m_BgKick_NoWait.ErrMsg = ""

            lCounter = 0

            ' Polls every 100 ms. RTN_USINGOTHERPG counts up to 500 retries, and the 501st ends
            ' the loop, after about 50 s of sleep plus query time. A timeout still reports RTN_OK,
            ' and any other code ends with RTN_ERR.
            Do
                Sleep(100)

                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case RTN_OK
                        Exit Do
                    Case RTN_USINGOTHERPG
                        lCounter += 1
                        If lCounter <= 500 Then
                            Continue Do
                        End If
                        Exit Do
                    Case Else
                        Exit Sub
                End Select

            Loop

            e.Result = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Shows the worker's error, or a general text when the worker left none.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim ErrMsg As String = ""

        Try

            If CInt(e.Result) <> RTN_OK Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    ErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    ErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The form is enabled only for Mst_NoWait, the task type KickMstExe_NoWait sets.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Maps the query result for the polling loop: RTN_OK when the query succeeds, RTN_USINGOTHERPG
    ''' when ExecuteAdapter returns Com01Err.Inv, and RTN_ERR with a message otherwise.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = RTN_ERR
        Dim ComErr As Com01Def.Com01Err
        Dim Sql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            ' An empty or blank ID fails at once, without running a query.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
            Else

                Sql = ""
                ' Looks for rows with a nonzero HWND for this program on this terminal and
                ' company. Single quotes are doubled so values stay inside their literals. The
                ' HWND values themselves are never read.
                Sql = Sql & "SELECT HWND "
                Sql = Sql & "FROM C14_ACTIVE_PG "
                Sql = Sql & "WHERE "
                Sql = Sql & " HWND <> 0 AND "
                Sql = Sql & " PG_ID = '" & PI_PgId.Replace("'", "''") & "' AND "
                Sql = Sql & " TANID = '" & CStr(gstrTanmatu).Replace("'", "''") & "' AND "
                Sql = Sql & " KAISYA_CD = '" & CStr(gstrKaiCd).Replace("'", "''") & "' "
                ds = New DataSet
                ComErr = gcnnMain.ExecuteAdapter(Sql, ds, "")

                If ComErr <> Com01Def.Com01Err.Ok Then
                    If (ComErr = Com01Def.Com01Err.Inv) Then
                        ret = RTN_USINGOTHERPG
                    Else
                        PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    End If
                Else
                    ret = RTN_OK
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                          & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every path, and errors during disposal are ignored so the
            ' result already worked out is returned.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return ret

    End Function

#End Region


End Class
