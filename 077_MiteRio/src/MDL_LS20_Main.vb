' Starts the payment-schedule program: a named mutex built from the executable's path blocks a
' second instance, then shared initialization runs, the main form is shown, and finalization
' follows. Error text from initialization or a caught exception is shown once in Finally, which
' also releases the mutex if it was taken.
Option Explicit On
Option Strict Off

Imports System.Threading

Module MDL_LS20_Main

    Public Const ProgramId As String = "LS20"
    Public Const C_MSGBOX_TITLE As String = "支払予定表"

    Private m_mutex As Mutex
    Public SharedDataSet As DataSet

    Public m_Joken As PaymentSchedule.Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' メインエントリーポイント
    ''' </summary>
    <STAThread()>
    Sub Main()
        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim blnLocked As Boolean = False

        Try

            blnLocked = False                                               '排他ロックフラグの初期化

            'アプリケーションの二重起動をチェックする
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strMutexName)

            ' A zero timeout tests ownership without waiting.
            If Not m_mutex.WaitOne(0, False) Then
                '既に起動している場合はメッセージを表示して終了

                blnLocked = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                blnLocked = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = ProgramId

                ' Only a return of 0 leads to the log entry, the form and FK01_Finalize; any text
                ' left in strMsg is shown in Finally.
                If FK01_Initialize(True, strMsg) = 0 Then

                    FK01_WriteOpeLog("起動", "")

                    Using frm As New PaymentScheduleForm
                        ' A form whose DialogResult is already Abort after construction is
                        ' disposed without being run.
                        If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                            Application.Run(frm)
                        End If
                    End Using

                    FK01_Finalize()

                End If

            End If

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            'この関数の情報を取得

            Dim stackFrame As StackFrame

            ' Frame 0 of a trace built here is Main itself, so the message names this method.
            stackFrame = stackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod.ToString

        Finally

            If strMsg <> "" Then
                '二重起動以外のメッセージがある場合

                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The mutex is released only when WaitOne granted ownership.
            If blnLocked Then
                '排他ロックを行っている場合

                m_mutex.ReleaseMutex()          'Mutexを解放する

            End If

        End Try

    End Sub

End Module
