' Handles what the form does after a background save finishes, and launches separate programs
' while a background worker watches for them to start. It also builds the title menu. After a
' save, SubAfterKousinBtn reads the shared m_BgKousin result to pick the next mode and the control
' to focus, then shows any messages. KickMstExe_NoWait and Sokuden_NoWait both fill the shared
' m_BgKick_NoWait record in a fixed order: initialize, check, register the program in the
' active-program table, start the process, then run bgwKick_NoWait. That worker polls the table
' through ReadPgHandle until the launched program reports a window handle, and its completion
' handler shows any error. SetMyTitleMenu attaches TitleMenuItem_Click to the menu items, and that
' handler dispatches on each item's caption text.
Option Explicit On
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Events
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports SpdAuth = FarPoint.Win.Spread.Model
Imports SpdAct = FarPoint.Win.Spread.Action

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region " 定数定義 "

    '----------------------------------------------------------------------------------------
    '定数定義（このクラス） ( ex. Const CON_xxx As Integer = 999 )
    '----------------------------------------------------------------------------------------

#End Region

#Region " 構造体定義 "

#End Region

#Region " 変数定義 "
    '----------------------------------------------------------------------------------------
    'スプレッド情報
    '----------------------------------------------------------------------------------------

    ''非同期更新（バックグラウンド処理）情報（更新完了後の処理用の情報）

    ''非同期起動情報（更新完了後の処理用の情報）[非同期起動が１つの場合]

    '2023.05.29  税込処理 START
    'ヘッダ項目の金額入力後に金額調整を行う情報構造体
    '2023.05.29  税込処理 END

#End Region

#Region " コントロール "

#End Region

#Region " スタートアップ関連のイベント "

#End Region


#Region " 画面(ヘッダー)操作関連のイベント "

#End Region

#Region "  ボタン押下関連のイベント "

#End Region

#Region " サンプル "

#End Region

#Region " 非同期更新（バックグラウンド処理）用の関数 "
    '2023.10.24  詳細画面での入力 START
    '非同期更新起動後の処理
    Private Sub SubAfterKousinBtn()
        ' Holds only the text of an exception caught in this method; the Finally block later
        ' merges it with the launch error message.
        Dim strMsg As String = ""
        Try
            ' Only Ok and Warikomi change the mode here. Any other result goes straight to
            ' Finally, which still restores the form and shows the error messages.
            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    ' The prompt to delete the source slip appears only after an insert that ends
                    ' with Ok; Warikomi does not trigger it.
                    If m_BgKousin.TaskType = bgKousinType.DataInsert Then
                        '複写増加計上モードで正常終了した場合

                        If m_bCopyAddExMode AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                            If MessageBox.Show("複写元の伝票を削除しますか？" & ControlChars.CrLf _
                                & ControlChars.CrLf & "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & ControlChars.CrLf _
                                & "　しますので、そこで[更新]ボタンを押せば削除されます。）", _
                                C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                '元の伝票を削除

                                SubModeQuickEdit_2(g_CopySetting.Old_MDATA_NO, MyMode.Delete_2)
                                ' Leaving here still runs Finally, so the form is shown, enabled
                                ' and reports its messages. The mode switch below is skipped,
                                ' because the quick-edit call has already chosen the new mode.
                                Exit Sub
                            End If
                        End If

                    End If

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            SubChangeMode(MyMode.Add_1)

                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                ' The default slip date for the next entry is taken from the slip
                                ' just saved, and only when the result is Ok.
                                m_KjnDate.DefaultDenYmd = m_MitNew.DEN_YMD

                                '新規追加後は必ず T_MIT_HEADのデータは存在しないため、
                                m_Target.MDATA_NO = 0
                            End If

                            '2019/07/19 柔軟化対応
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    '成功（警告なし）の場合は次の見積Noを表示
                                    '2019/06/24 複写増加計上機能追加
                                    txtMitNo.Text = CStr(CInt(m_MitNew.MIT_NO) + 1)
                                    ' Clears the editor's modified flag after this value is set by
                                    ' code.
                                    txtMitNo.Modified = False
                                End If

                                ' When SAIBANHOU is anything other than Nyuryoku, focus moves to
                                ' the customer code. When it is Nyuryoku, focus goes back to the
                                ' number field.
                                m_BgKousin.FocusCtl = txtTokskCd ''伝票設定から見積No系を削除
                            Else
                                m_BgKousin.FocusCtl = txtMitNo
                            End If

                        Case bgKousinType.DataUpdate
                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtMitNo

                        Case bgKousinType.DataDelete
                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtMitNo
                    End Select

            End Select

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class name and method name.
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            '整理（終了処理）
            Call FK01.FK01_FncToTopGamenEx(Me.Handle, "")

            '非表示の画面を表示
            Me.Show()
            ' Show and Enabled run on every path, including the early Exit Sub and any exception.
            Me.Enabled = True

            ' Restoring focus has its own Try with an empty Catch, so a focus failure cannot stop
            ' the messages below from being shown.
            Try
                ' A FocusRow of -1 means the target is a control rather than a grid cell. For a
                ' cell, any open editor is closed first, then the editor is reopened at the saved
                ' cell.
                If m_BgKousin.FocusRow <> -1 Then
                    Call Me.HideEditor(False)
                    Me.spd1.Focus()
                    Call Me.ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                Else
                    ' A disabled control is skipped and left without focus.
                    If Not m_BgKousin.FocusCtl Is Nothing Then
                        '2019/06/24 複写増加計上機能追加
                        If m_BgKousin.FocusCtl.Enabled Then
                            m_BgKousin.FocusCtl.Focus()
                        End If

                    End If
                End If
                ' Cleared so the next completion does not reuse this control.
                m_BgKousin.FocusCtl = Nothing
            Catch exp As Exception
            End Try

            ' The save error is shown in its own box before the combined launch and exception
            ' message.
            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ''2022.05.09 仕様変更（チェックじゃなくて計上）
            If strMsg = "" Then
                strMsg = m_BgKick_WithWait.ErrMsg

            ElseIf m_BgKick_WithWait.ErrMsg <> "" Then
                ' When both texts exist, the launch error comes first, then a blank line, then the
                ' exception text.
                strMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & strMsg
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The automatic search simulates pressing F4 on the number field. It runs only after
            ' an Ok result in Edit_1 or Delete_1, the modes the Select above sets for updates and
            ' deletes.
            If m_bAutoDenpyoBox Then
                '更新を行って且つ、自動検索がONになっている場合、伝票検索モードで表示後、検索処理を行う
                If m_BgKousin.Result = bgKousinResult.Ok Then
                    If m_Mode = MyMode.Edit_1 OrElse _
                       m_Mode = MyMode.Delete_1 Then

                        '2019/07/03 自動検索の方針変更
                        Call txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If
                End If
            End If

        End Try
    End Sub

    '非同期起動（伝票関連マスタ起動）
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, _
                                  ByVal PI_MstPgId As String, _
                                  ByVal PI_MstExeName As String, _
                                  ByVal PI_Cd As String)
        ' A non-empty message is shown by Finally only when the worker was not started.
        Dim strMsg As String = ""   'メッセージ用
        Dim intSts As Integer
        Dim strExePath As String = ""
        Dim strConLine As String = ""
        Dim strPCID As String = ""
        Dim strPgNm As String = ""
        ' These three flags guide cleanup: blnPgStart after registration, blnPgStart2 after the
        ' process starts, and bBgKick after the worker starts.
        Dim blnPgStart As Boolean = False       ''起動処理済
        Dim blnPgStart2 As Boolean = False      ''起動完了
        Dim bBgKick As Boolean = False
        Dim nHandle As IntPtr

        Try
            ' This refusal message is still shown, because Finally runs with bBgKick False.
            If bgwKick_NoWait.IsBusy Then
                strMsg = "現在、別の処理を実行中です。しばらくしてから再度実行して下さい。"
                Exit Sub
            End If
            With m_BgKick_NoWait
                ' Master launches and instant printing share this structure and the one worker.
                ' A launch is refused above while the worker is still busy, so the running task's
                ' info is not overwritten.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId

                '2023.06.02
                Me.Enabled = False

                ' The form is already disabled at this point. A blank code exits with no message,
                ' and Finally re-enables the form. On success, the form stays disabled until the
                ' worker completes.
                If (PI_Cd.Trim()) = "" Then
                    Exit Sub
                End If

                '起動パスの設定
                Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, strExePath)


                '起動引数の設定
                strConLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName _
                            & " " & 0 & " " & PI_Cd.Trim()

                '起動チェック
                intSts = CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strMsg)
                ' CheckHyojiPG explains a refusal through strMsg. A non-zero status stops before
                ' anything is registered, so there is no registration to undo.
                If intSts <> 0 Then
                    Exit Sub
                End If

                nHandle = Me.Handle
                If FK01.FK01_FncToTopGamen(nHandle, strMsg) < 0 Then
                    Exit Sub
                End If

                ''起動中PG情報の登録
                intSts = FK01.FK01_FncEntry_PGID(PI_MstPgId, strPCID, strPgNm, strMsg, False)
                ' A positive status replaces the message with one naming the program that holds
                ' the registration. A negative status keeps the message the call produced.
                If intSts <> 0 Then
                    If intSts > 0 Then
                        strMsg = "他の端末で" & " 『" & strPgNm & "』 が起動されているため、" & ControlChars.CrLf _
                                & "この端末で" & " 『" & PI_MstPgName & "』 を起動することはできません。"
                    End If
                    Exit Sub
                End If
                ' From here on, a failure before the process starts makes Finally clear the
                ' registration.
                blnPgStart = True

                '起動
                Dim objProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(strExePath, strConLine)
                ' Process.Start returns Nothing when no new process is started, and that is
                ' treated as a failed launch.
                If objProc Is Nothing Then
                    '起動失敗・・・戻す
                    strMsg = "" _
                        & "『" & PI_MstPgName & "』" _
                        & "の起動に失敗しました。"

                    Exit Sub
                End If
                ' Only the local Process object is released; the program keeps running. The worker
                ' then watches the active-program table rather than the process.
                objProc.Dispose()
                blnPgStart2 = True

                ' bBgKick is set only after RunWorkerAsync returns. If it throws, Finally still
                ' re-enables the form and shows the error.
                bgwKick_NoWait.RunWorkerAsync()
                bBgKick = True
            End With

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            If bBgKick = False Then
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                '並行処理終了時に元に戻す
                '2023.06.02
                Me.Enabled = True

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The program was registered but never started, so its entry is cleared. A failure
                ' to clear overwrites strMsg and is shown in a second box.
                If blnPgStart AndAlso blnPgStart2 = False Then
                    'PG起動に失敗した場合
                    intSts = FK01.FK01_FncClear_PGID(PI_MstPgId, strMsg)
                    If intSts <> 0 Then
                        MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub

    'これまで発行ボタン押下時の非同期起動処理内にあった即時発行（伝票単位）の処理を
    '非同期更新完了後に表示処理を行う形に変更
    'これに伴い、見積単位発行は廃止
    Private Sub Sokuden_NoWait()
        Dim strMsg As String = ""   'メッセージ用
        Dim intSts As Integer
        Dim strPCID As String = ""
        Dim strPgNm As String = ""
        Dim blnPgStart As Boolean = False       ''起動処理済
        Dim blnPgStart2 As Boolean = False      ''起動完了
        Dim bBgKick As Boolean = False

        Try
            With m_BgKick_NoWait
                .Initialize()
                .TaskType = bgKickType.Sokuden

                ' Any print type other than GaiLstMit falls back to the standard print program.
                Select Case m_nSokudenType
                    Case enmSokudenType.GaiLstMit
                        '即時発行(海外見積書)
                        .TargetPgId = C_GAILST_MIT_PGID
                        .TargetPgNm = "海外文書(見積)"
                        .TargetExeNm = C_GAILST_MIT_EXENAME
                    Case Else
                        '即時発行(見積書)
                        .TargetPgId = C_MITLST_PGID
                        .TargetPgNm = "見積書"
                        .TargetExeNm = C_MITLST_EXENAME
                End Select

                ' Unlike a master launch, this path never disables the form. The completion
                ' handler re-enables the form only for Mst_NoWait.
                FK01.FK01_FncToTopGamenEx(Me.Handle, "")

                Me.Show()

                '起動パスの設定
                Com05.Com05_PathBuild(FK01.gstrExeDirNm, m_BgKick_NoWait.TargetExeNm, m_BgKick_NoWait.ExeFullPath)

                'この画面のハンドルを渡す
                m_BgKick_NoWait.ExeCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName _
                            & " " & CInt(Me.Handle) & " " & "見積即伝" & " " & m_MitNew.MDATA_NO


                '起動チェック
                With m_BgKick_NoWait
                    ' The third argument names the action, built from the program name plus a
                    ' suffix, for CheckHyojiPG's message.
                    intSts = CheckHyojiPG(.TargetPgId, .TargetPgNm, .TargetPgNm & "の即時発行", strMsg)
                End With
                If intSts <> 0 Then Exit Sub

                '起動中PG情報の登録
                intSts = FK01.FK01_FncEntry_PGID(m_BgKick_NoWait.TargetPgId, strPCID, strPgNm, strMsg, False)
                If intSts <> 0 Then
                    If intSts > 0 Then
                        strMsg = "他端末もしくは自端末で" & " 『" & strPgNm & "』 が起動されているため、" & ControlChars.CrLf _
                                & "この端末で" & " 『" & m_BgKick_NoWait.TargetPgNm & "』 を起動することはできません。"
                    End If
                    ' Every registration failure, positive or negative, gets advice appended about
                    ' processing the slip later from the menu.
                    strMsg = strMsg & ControlChars.CrLf & ControlChars.CrLf _
                            & "即時発行できませんので、後で[メニュー]→[" & m_BgKick_NoWait.TargetPgNm & "]で処理して下さい。"
                    Exit Sub
                End If

                ' After registration, a failure to start the process clears the entry in Finally.
                blnPgStart = True

                '起動
                Dim objProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(m_BgKick_NoWait.ExeFullPath, m_BgKick_NoWait.ExeCmdLine)
                If objProc Is Nothing Then
                    '起動失敗・・・戻す
                    strMsg = "" _
                        & "『" & m_BgKick_NoWait.TargetPgNm & "』" _
                        & "の起動に失敗しました。"

                    Exit Sub
                End If

                objProc.Dispose()
                blnPgStart2 = True

                '2023.06.02
                '並行処理成功時には▲実行履歴を記録
                Call FK01.FK01_WriteOpeLog("発行", "見積書, 見積No: " & txtMitNo.Text)

                bgwKick_NoWait.RunWorkerAsync()
                bBgKick = True
            End With

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            If bBgKick = False Then
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                If blnPgStart AndAlso blnPgStart2 = False Then
                    'PG起動に失敗した場合
                    intSts = FK01.FK01_FncClear_PGID(m_BgKick_NoWait.TargetPgId, strMsg)
                    If intSts <> 0 Then
                        MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub

    '2022.05.09 チェック「なし」に対応 START
    '非同期並行処理
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        Try
            ' Starting at -255 means that any exit other than leaving the loop normally is
            ' reported as a failure.
            e.Result = -255

            ' Cleared so the completion handler does not show text left from an earlier run.
            m_BgKick_NoWait.ErrMsg = ""
            '********************
            ' 起動監視処理
            '********************
            Dim MAX_CNT As Integer = 0
            Do
                '0.1秒ごとに監視
                Sleep(100)

                ' ReadPgHandle returns 0 once the launched program has a non-zero HWND row for
                ' this terminal and company.
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        '起動を検出した場合，待ちループを抜ける
                        Exit Do

                    ' A status of 15 means no such row yet, and only this case counts toward the
                    ' limit.
                    Case 15

                        '未起動中の場合
                        MAX_CNT = MAX_CNT + 1

                        '監視回数を超えても未起動の場合
                        If MAX_CNT > 500 Then
                            ' After 501 misses, roughly 50 seconds at 100 ms each plus query time,
                            ' polling stops. e.Result is still set to 0, so no message is shown.
                            Exit Do
                        End If
                    ' On any other status, e.Result stays -255 and the completion handler shows
                    ' the ErrMsg set by ReadPgHandle.
                    Case Else
                        'エラー
                        Exit Sub
                End Select
            Loop
            e.Result = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            m_BgKick_NoWait.ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    '非同期完了時のエラーチェック
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strMsg As String = ""   'メッセージ用
        Try
            ' A non-zero result shows the worker's message, or a generic background error text
            ' when that message is empty.
            If CInt(e.Result) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            ' Only master launches disabled the form, so only they re-enable it here.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                '2023.06.02
                '並行処理終了
                Me.Enabled = True
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '起動済みPGの状態を取得（0:起動中、15:未起動、-255:エラー）
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless the query succeeds (0) or the adapter returns Inv (15).
        Dim intRtn As Integer = -255
        Dim intSts As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' The trimmed ID is used in the query. A blank ID returns -255 with a message.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND "
            strSQL = strSQL & "FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HWND <> 0 AND "
            ' Single quotes in each value are doubled so the value stays inside its SQL literal.
            strSQL = strSQL & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            intSts = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If intSts <> Com01Def.Com01Err.Ok Then
                ' Inv maps to 15 with no message, so the polling loop keeps waiting instead of
                ' stopping on an error.
                If intSts = Com01Def.Com01Err.Inv Then
                    intRtn = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Any Ok status counts as started. The rows in the DataSet are not examined.
            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            ' Disposal has its own Try so a cleanup error cannot replace the return value.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRtn
    End Function


#End Region

#Region " その他(&O)関連 "
    Private Sub SetMyTitleMenu()
        Dim strMsg As String = ""
        Try

            ' The common items added here are also covered by the handler loop below, which walks
            ' every item present afterwards.
            FK01.FK01_SetTitleMenu(Me.titleMenu)

            Dim mnuItem As ToolStripMenuItem
            Dim mnuItemA As ToolStripMenuItem
            Dim mnuItemB As ToolStripMenuItem
            Dim mnuItemC As ToolStripMenuItem
            Dim mnuItemD As ToolStripMenuItem
            Dim mnuItemE As ToolStripMenuItem
            Dim mnuItemF As ToolStripMenuItem

            '*******************************
            '   前伝票(&J)
            '*******************************
            mnuItem = New ToolStripMenuItem
            ' Captions are the dispatch keys in TitleMenuItem_Click. Changing one means changing
            ' the matching Case text exactly.
            mnuItem.Text = "前伝票(&J)"
            titleMenu.Items.Add(mnuItem)

            '*******************************
            '   後伝票(&K)
            '*******************************
            mnuItem = New ToolStripMenuItem
            mnuItem.Text = "後伝票(&K)"
            titleMenu.Items.Add(mnuItem)

            '*******************************
            '   その他(&O)
            '*******************************
            mnuItem = New ToolStripMenuItem
            mnuItem.Text = "その他(&O)"
            titleMenu.Items.Add(mnuItem)
            '-------------------------------
            mnuItemA = New ToolStripMenuItem
            mnuItemA.Text = "税処理区分変更(&Z)"    ''2021/04/09 追加
            mnuItem.DropDownItems.Add(mnuItemA)

            mnuItemB = New ToolStripMenuItem
            mnuItemB.Text = "得意先債権情報を表示(&U)"
            mnuItem.DropDownItems.Add(mnuItemB)

            mnuItemC = New ToolStripMenuItem
            mnuItemC.Text = "伝票設定(&D)"
            mnuItem.DropDownItems.Add(mnuItemC)

            mnuItemD = New ToolStripMenuItem
            mnuItemD.Text = "フォントサイズ大(&B)"
            mnuItem.DropDownItems.Add(mnuItemD)

            mnuItemE = New ToolStripMenuItem
            mnuItemE.Text = "フォントサイズ小(&S)"
            mnuItem.DropDownItems.Add(mnuItemE)

            mnuItemF = New ToolStripMenuItem
            mnuItemF.Text = "明細列幅クリア(&W)"
            mnuItem.DropDownItems.Add(mnuItemF)

            '-------------------------------
            For ii As Integer = 0 To titleMenu.Items.Count - 1
                ' Each top-level item and its direct drop-down items get the handler, and deeper
                ' levels get none. The parent "その他(&O)" item also gets one and falls through to
                ' Case Else.
                If TypeOf (titleMenu.Items(ii)) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(ii), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    With DirectCast(titleMenu.Items(ii), ToolStripMenuItem)
                        For jj As Integer = 0 To .DropDownItems.Count - 1
                            AddHandler .DropDownItems(jj).Click, AddressOf TitleMenuItem_Click
                        Next
                    End With
                End If
            Next
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMsg As String = ""
        Try
            ' A sender that is not a ToolStripMenuItem makes this cast throw, and the error is
            ' reported by Finally.
            Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' Any item with a Tag is treated as a program to open, using the Tag string, whatever
            ' its caption says.
            If mnuItem.Tag IsNot Nothing Then
                '自動生成項目の場合

                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CType(mnuItem.Tag, String))
                ' Keeps the wait cursor visible for at least one second after the open request.
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else

                Select Case mnuItem.Text
                    Case "税処理区分変更(&Z)"
                        Call btnChangeTaxProcFl_Click(Nothing, Nothing)

                    Case "得意先債権情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor

                        '債権情報取得及び表示
                        Dim bShow As Boolean = True
                        ' bShow is passed as True so the call displays the credit information as
                        ' well as fetching it.
                        Dim tSaiken As FK20.typFK20Saiken = Nothing
                        Call GetSaikenInfo(bShow, tSaiken)

                        Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default
                    Case "伝票設定(&D)"
                        '伝票設定処理

                        Call HideEditor(True)

                        ' Closes the editor, then makes the current row's first field column the
                        ' active cell before the settings dialog opens.
                        spd1.ActiveSheet.SetActiveCell(Me.m_curRow, Me.m_SpdInfo.Fld(0).Retu)

                        Dim frm As New FRM_D01_011
                        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            '設定の変更を反映

                            'FUNCの設定により再表示
                            ChangeFromSettei_Hyoji()

                            ' The header is rebuilt only when it is visible and the mode is not
                            ' InitErr, Add_1, Edit_1 or Delete_1.
                            If grpHd.Visible AndAlso _
                              m_Mode <> MyMode.InitErr AndAlso _
                              m_Mode <> MyMode.Add_1 AndAlso _
                              m_Mode <> MyMode.Edit_1 AndAlso _
                              m_Mode <> MyMode.Delete_1 Then
                                Call ShrinkHeaderPanel(strMsg)
                                ''外貨対応
                                Dim eGaikokuFl As FKDef.genmGaikokuFl = m_Toksk.GAIKOKU_FL
                                Call HideControls_On_GaikokuFl(eGaikokuFl, "")
                            End If

                            '伝票Box自動起動項目の表示制御
                            ChangeFromSettei_Kinou()

                        End If


                    Case "フォントサイズ大(&B)"
                        'フォントサイズUP
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        'フォントサイズDOWN
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        'スプレットの列幅サイズの格納変数をクリアして再表示
                        SetspdWidthClear()

                    Case "前伝票(&J)"
                        ' The argument picks the direction: 0 moves to the previous slip, 1 to the
                        ' next.
                        Call MoveDenpyo(0) '0:前伝票

                    Case "後伝票(&K)"
                        Call MoveDenpyo(1) '1:後伝票

                    Case Else
                        '何もしない
                End Select
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objStackTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region " 汎用処理 "

#End Region

End Class
