''' <summary>
''' Runs the payment update history inquiry as a single instance. A named mutex built from the
''' executable path stops a second copy from starting. When this copy wins, it initializes the FK01
''' layer, writes a startup log, runs PaymentHistoryForm and then calls FK01_Finalize. Errors
''' collect in sErrMsg, and the Finally block shows them; it releases the mutex only when this
''' process owns it.
''' </summary>
Module MDL_Main

#Region "定数"
    Public Const C_MSGBOX_TITLE As String = "支払更新履歴照会"
    Public Const C_PG_ID As String = "DR81"
#End Region

    Private m_mutex As Threading.Mutex                      'Mutexｵﾌﾞｼﾞｪｸﾄ

    Sub Main()
        'メイン初期化処理
        Dim sErrMsg As String = ""                          'エラーMsg
        Dim asNoReentrantAppName As String
        Dim bMutexRet As Boolean = False
        Try
            bMutexRet = False

            '再入チェック
            asNoReentrantAppName = Replace(System.Windows.Forms.Application.ExecutablePath, "\", "")
            m_mutex = New System.Threading.Mutex(False, asNoReentrantAppName)
            If m_mutex.WaitOne(0, False) = False Then   'Mutexの所有権の要求（ﾀｲﾑｱｳﾄ0）
                bMutexRet = False

                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                System.Windows.Forms.Application.Exit()
            Else
                bMutexRet = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'FK01初期処理
                gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath), "FkHb_", "")   'DR81 from the menu, D81S as the slips start it (FkHb_D81S.exe)
                If FK01_Initialize(True, sErrMsg) <> 0 Then
                    Exit Sub
                End If

                '起動ログ
                Call FK01_WriteOpeLog("起動", "")

                ' DialogResult is read right after construction; Abort cancels startup, so the
                ' form is disposed without running a message loop.
                Dim newFrm As New PaymentHistoryForm
                '起動キャンセル処理
                If newFrm.DialogResult = Windows.Forms.DialogResult.Abort Then
                    '起動終了
                    newFrm.Dispose()
                Else
                    Windows.Forms.Application.Run(newFrm)
                End If

                'FK01 終了処理
                Call FK01_Finalize()
            End If
            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
            Exit Sub
        Finally
            'エラー発生時はエラーMsgBox表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' bMutexRet turns True only after WaitOne succeeds, so a process that never owned the
            ' mutex does not call ReleaseMutex, which would throw.
            If bMutexRet Then
                m_mutex.ReleaseMutex()                      'Mutexの解放
            End If
        End Try
    End Sub

End Module
