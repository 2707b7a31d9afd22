' Starts the application as a single instance, sets up the shared environment, logs the start,
' shows the main form and then finalizes. A named mutex built from the executable path keeps a
' second copy from running. The Finally block shows any collected error text and releases the
' mutex only when this process acquired it.
Option Strict On
Option Explicit On

Imports System.Threading

Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "大臣仕訳作成"
    '*** プログラムＩＤ
    Public Const C_PG_ID As String = "F24"

    Private m_mutex As Mutex
    Public g_nTekiyou As genmTekiyou

    Public g_sDenBnrNm As String = ""

    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim P_FullPath As String
        Dim IsInitialized As Boolean = False

        Try

            IsInitialized = False

            ' Backslashes are removed because a mutex name treats a backslash as a namespace
            ' separator; the name still depends on the install path.
            P_FullPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, P_FullPath)
            ' A zero timeout returns at once, and False means another process already holds the
            ' mutex.
            If m_mutex.WaitOne(0, False) = False Then
                IsInitialized = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                IsInitialized = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '*** 初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                ' No message is shown here, but the Finally block still displays any text that
                ' FK01_Initialize placed in strErrMsg.
                Exit Sub
            End If

            '***** 起動ログを出力する
            Call FK01_WriteOpeLog("起動", "")

            Dim fm As New FRM_F24_001
            ' The form can set Abort during construction to refuse to open; in that case it is
            ' disposed without ever being run.
            If fm.DialogResult <> DialogResult.Abort Then
                '*** フォーム起動
                Application.Run(fm)
            Else
                fm.Dispose()
            End If
            Call FK01_Finalize()

        Catch ex As Exception
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString()
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Releasing a mutex this thread does not own throws, so release happens only after a
            ' successful WaitOne.
            If IsInitialized = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

        Exit Sub
    End Sub

End Module
