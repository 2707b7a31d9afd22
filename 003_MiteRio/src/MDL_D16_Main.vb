' Starts the program once per install folder. A named mutex blocks a second copy, then shared
' initialization runs, FRM_D16_001 is shown, and shared finalization runs. Any error message
' collected on the way is shown in Finally, which also releases the mutex only if it was taken.
Imports System.Threading

Module MDL_D16_Main
    Public Const C_MSGBOX_TITLE As String = "個別入金消込"
    Public Const C_PG_ID As String = "D16"

    Private m_mutex As Mutex                                '多重起動チェック


    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""    '関数からのエラーメッセージ返り値用
        Dim strAppGuid As String        '多重起動チェック用
        Dim blnMutexGeted As Boolean    '多重起動チェック用

        Try
            blnMutexGeted = False

            '多重起動チェック用のミューテックス名を生成
            strAppGuid = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strAppGuid)
            ' A timeout of 0 tests the mutex without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                blnMutexGeted = True
            End If

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '初期化処理・終了処理については共通関数を呼んでいます
            If (FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim frm As New FRM_D16_001()

            ' A form left at Abort after construction is disposed without being shown.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            ' Skipped when an exception occurs, because control moves straight to the Catch.
            FK01_Finalize()

        Catch ex As Exception
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' ReleaseMutex throws on a mutex this thread does not own, hence the flag check.
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
