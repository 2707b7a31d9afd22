''' <summary>
''' Starts the customer history inquiry and lets only one copy per executable path run at a time,
''' using a named mutex. Once the mutex is taken, shared initialization runs, startup is logged, and
''' the history form runs until it closes, followed by finalization. Errors from initialization or
''' from exceptions end up in strMsg, which the Finally block shows once. The mutex is released only
''' when this instance owns it.
''' </summary>
Module MDL_MR32_Main
    '************************************************************************************************
    '*　プロジェクト名　：　FreeKAI
    '*　プログラム名　　：　MDL_MR32_Main.VB
    '*　プログラム名　　：　得意先履歴照会
    '*  作　成　日　　　：　2021/12/21
    '************************************************************************************************

    Public Const C_PG_ID As String = "MR32"
    Public Const C_MSGBOX_TITLE As String = "得意先履歴照会"
    Dim m_mutex As Threading.Mutex
    '------------------------------------------------------------------------------------------------
    '**名称：Mainプロシージャ
    '**機能：当モジュールのスタート
    '------------------------------------------------------------------------------------------------
    Sub Main()
        Dim strMsg As String = ""                   'ﾒｯｾｰｼﾞ保持用
        Dim strAppNm As String                      'ｱｾﾝﾌﾞﾘ名
        Dim bolMutexFlg As Boolean = False          'Mutexのロック状態

        Try
            'すでに起動されている場合はアプリケーション終了
            bolMutexFlg = False
            ' Backslashes are removed because a mutex name treats them as namespace separators;
            ' DirectoryPath has no trailing separator, so C:\App with MR32 becomes C:AppMR32.exe.
            strAppNm = Replace(My.Application.Info.DirectoryPath _
                               & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppNm)

            ' A zero timeout tests the mutex without blocking; False means another process already
            ' holds it.
            If m_mutex.WaitOne(0, False) = False Then
                'すでに起動されていると判断する
                bolMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else

                'Mutexオブジェクトの所有権を取得しているスレッドがない場合

                bolMutexFlg = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                gstrPgID = C_PG_ID
                ' On failure, Exit Try jumps to Finally, skipping the log and FK01_Finalize; any
                ' message placed in strMsg is shown there.
                If FK01_Initialize(True, strMsg) <> 0 Then
                    Exit Try
                End If
                '起動ログ
                FK01_WriteOpeLog("起動", "")

                '履歴照会画面表示
                Dim frmCustomerHistory As New CustomerHistoryForm
                ' If the form comes out of construction already marked Abort, it is disposed
                ' without being shown.
                If frmCustomerHistory.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmCustomerHistory)
                Else
                    frmCustomerHistory.Dispose()
                End If

                '終了処理
                FK01_Finalize()
            End If
            Exit Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace() 'スタック情報を取得する
            Dim sf As StackFrame = st.GetFrame(0) 'スタックフレームを取得する
            ' Frame 0 is Main, so the message names this procedure.
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & sf.GetMethod.ToString
            Exit Try

        Finally
            '終了メッセージ
            If strMsg <> "" Then
                MessageBox.Show(strMsg,
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            'Mutexのロック解除
            If bolMutexFlg = True Then
                ' The release is guarded because ReleaseMutex throws when the calling thread does
                ' not own the mutex.
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
