''' <summary>
''' Program entry point that allows only one running instance. It builds a mutex name from the
''' executable's directory and assembly name with backslashes removed, and exits with a message if
''' another process holds that mutex. Otherwise it sets gstrPgID and runs common initialisation.
''' Next it logs start-up, constructs the main form and runs it, unless construction left
''' DialogResult set to Abort, and then finalises. A failed initialisation jumps to EndSub, skipping
''' the log and FK01_Finalize. bolRet records mutex ownership, so Finally releases the mutex only if
''' it was acquired, and shows any message text left by initialisation or an exception.
''' </summary>
Module MDL_Main
    Public Const C_PG_ID As String = "M01" '消費税率登録
    Public Const C_MSGBOX_TITLE = "消費税率登録"

    '二重起動チェック用 Mutex オブジェクト
    Dim m_mutex As System.Threading.Mutex

    Public Sub Main()
        Dim msg As String = ""
        Dim strExeName As String
        Dim bolRet As Boolean = False

        Try
            bolRet = False
            strExeName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strExeName)
            If m_mutex.WaitOne(0, False) = False Then
                bolRet = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                bolRet = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'FKCOM共通初期処理
                gstrPgID = C_PG_ID
                If FK01_Initialize(True, msg) <> 0 Then
                    GoTo EndSub
                End If

                Call FK01_WriteOpeLog("起動", "")

                Dim mainForm As New TaxRateRegistrationForm
                If mainForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    mainForm.Dispose()
                Else
                    System.Windows.Forms.Application.Run(mainForm) 'メイン実行
                End If

                '終了処理
                Call FK01_Finalize()
            End If
EndSub:

        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If Not msg = "" Then
                MessageBox.Show(msg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            If bolRet Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
