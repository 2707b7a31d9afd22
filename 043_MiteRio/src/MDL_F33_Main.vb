' Entry point of the lot information change program, run as one instance per executable path: it
' takes a named mutex, runs the shared initialization, logs start-up, runs FRM_F33_001 as the main
' form and then runs the shared finalization. Error text gathered along the way is shown once in
' the Finally block, and the mutex is released only if this instance acquired it.
Option Explicit On
Option Strict On

Module MDL_F33_Main
    Public Const C_MSGBOX_TITLE As String = "ロット情報変更処理"
    Public Const ProgramId As String = "F33"
    Private m_mutex As System.Threading.Mutex
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Sub Main()
        Const C_FUNCTION_NAME As String = "Main"

        Dim strErrMsg As String = ""
        Dim strMutexTitle As String
        Dim blnMutexSet As Boolean = False
        Try
            blnMutexSet = False
            ' The mutex name is the executable path with backslashes removed, so C:\Work plus Prog
            ' gives C:WorkProg.exe, and copies in other folders do not block each other.
            strMutexTitle = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexTitle)
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexSet = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call Application.Exit()
            Else
                blnMutexSet = True
                Call Application.EnableVisualStyles()
                Call Application.SetCompatibleTextRenderingDefault(False)
                gstrPgID = ProgramId


                '共通初期処理
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Try
                End If

                '操作履歴登録 窓なし(ﾒﾆｭｰはaspx側で実施)

                FK01_WriteOpeLog("起動", "")

                Using FRM_F33_001 As New FRM_F33_001
                    ' Checked straight after construction, so only an Abort result set while the
                    ' form was being built skips the message loop.
                    If FRM_F33_001.DialogResult <> DialogResult.Abort Then
                        Call Application.Run(FRM_F33_001)
                    End If
                End Using
                Call FK01_Finalize()
            End If

        Catch ex As Exception
            Dim ST As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If blnMutexSet = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
