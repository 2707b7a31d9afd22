' Starts the balance confirmation program as a single instance. A named mutex blocks a second
' copy; then shared initialization runs, BalanceConfirmForm is shown, and finalization follows. It
' also holds m_Joken, which the query module reads.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports CASTCommon
Module MDL_LU22_Main

    Public Const C_MSGBOX_TITLE As String = "残高確認書"
    Public Const C_PG_ID As String = "LU22"
    'MUTEX設定
    Private m_mutex As System.Threading.Mutex

    Public m_Joken As Joken
    Public m_frmSyori As FRM_COM09_001


    Public Sub Main()

        Dim strMsg As String = ""
        Dim strMutex As String
        Dim MutexFlg As Boolean = False
        Try
            MutexFlg = False

            ' Backslashes are removed because a backslash in a mutex name acts as a namespace
            ' separator; copies started from different folders get different names.
            strMutex = VB.Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutex)
            ' WaitOne(0) tests without blocking; False means another process holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                MutexFlg = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID
                '初期処理
                If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub

                '起動ログ
                FK01_WriteOpeLog("起動")

                Using frmMenu As New BalanceConfirmForm
                    ' A form whose DialogResult is already Abort after construction is disposed
                    ' without being shown.
                    If frmMenu.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        System.Windows.Forms.Application.Run(frmMenu)
                    End If
                End Using

                '終了処理
                FK01_Finalize()
            End If

        Catch ex As Exception
            '************************************************************************
            Dim stacktrace = New StackTrace
            Dim sf As StackFrame = stacktrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
            '************************************************************************
        Finally
            ' Finally also runs after Exit Sub, so a message left by FK01_Initialize is shown
            ' here.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The mutex is released only if it was acquired, because releasing one this process
            ' does not own throws.
            If MutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
