' Starts the collection-schedule program: takes a named mutex to refuse a second copy, initializes
' shared state via FK01, runs FRM_LU20_001, then finalizes and releases the mutex. Errors are
' collected in strErrMsg and shown from Finally.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Module MDL_LU20_Main
    'LU20 回収予定表

    Public Const C_MSGBOX_TITLE As String = "回収予定表"
    Public Const C_PG_ID As String = "LU20"

    'Mutex, 2重起動防止用
    Private m_mutex As System.Threading.Mutex
    Public m_Joken As Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ' ''+------------------------------------------------------------------------------------------+
    ' ''| Main処理
    ' ''|
    ' ''| [機能]
    ' ''|   ◆初期処理　：２重起動チェック
    ' ''|　　　　　　　：自システムIni、日付　
    ' ''|　 　　　　　：プログラム共通
    ' ''|   ◆メイン処理：印刷指定フォームへ移動
    ' ''|   ◆終了処理　：
    ' ''|
    ' ''| [引数]
    ' ''|
    ' ''| [戻り値]
    ' ''|
    ' ''| [備考]
    ' ''+------------------------------------------------------------------------------------------+
    <STAThread()> _
    Public Sub Main()
        'システムIniPath, 異常時Msg内容
        Dim strErrMsg As String = ""
        Dim strIniPath As String
        Dim blnMutexOK As Boolean = False

        Try
            blnMutexOK = False

            ' Backslashes are stripped because Windows reads them in a mutex name as a namespace
            ' separator; the name still differs per executable path.
            strIniPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strIniPath)

            ' A zero timeout returns at once; False means another process owns the mutex.
            If Not (m_mutex.WaitOne(0, False)) Then
                blnMutexOK = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If

            ' Set only after ownership is gained, so Finally releases only a mutex this process
            ' holds.
            blnMutexOK = True

            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' On failure Finally still runs and shows any message the initializer put in
            ' strErrMsg.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            'アプリケーションを実行する　

            FK01_WriteOpeLog("起動", "")

            Using MainForm As FRM_LU20_001 = New FRM_LU20_001
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being shown.
                If MainForm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(MainForm)
                End If
            End Using
            ' Skipped when an exception reaches Catch.
            FK01_Finalize()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ToString
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutexOK = True Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
