' Starts the monthly ledger program as a single instance guarded by a named mutex. If the mutex is
' free, it initializes the FK01 framework, logs startup, shows MonthlyLedgerForm, and finalizes
' FK01 when the form closes. Any error message is shown at the end, and the mutex is released only
' if this process acquired it.
Imports System.Threading
Module MDL_LU33_Main
    Public Const C_MSGBOX_TITLE As String = "月次元帳"
    Public Const C_PG_ID As String = "LU33"

    ''' <summary>
    ''' 二重起動防止用のミューテックス
    ''' </summary>
    Private m_mutex As Mutex



    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' アプリケーションのメイン エントリ ポイントです。
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            '二重起動防止のためMutexを生成する
            '実行ファイルの絶対パスをMutexの名前として使用する
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the folder path plus the executable name with every backslash removed.
            m_mutex = New Mutex(False, strMutexName)
            ' A zero timeout makes WaitOne return at once; False means another process holds the
            ' mutex.
            If (Not m_mutex.WaitOne(0, False)) Then
                blnMutex = False

                MessageBox.Show(
                    "このアプリケーションを複数起動することはできません",
                    C_MSGBOX_TITLE,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation)

                Application.Exit()
            Else
                blnMutex = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'AppFrameworkの各メンバー宣言
                FK01.gstrPgID = C_PG_ID
                ''本体の処理開始
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then Return
                ''操作ログ書き込み
                FK01.FK01_WriteOpeLog("起動", "")

                Using frmMain As New MonthlyLedgerForm
                    ' A form already marked Abort after construction is disposed without being
                    ' shown.
                    If frmMain.DialogResult = DialogResult.Abort Then
                    Else

                        Application.Run(frmMain)
                    End If

                End Using
                FK01.FK01_Finalize()
            End If
        Catch exp As System.Exception
            Dim trace As New StackTrace
            ' Frame 0 of a new trace is Main itself, so the message names Main rather than the
            ' throwing method.
            Dim frame As StackFrame = trace.GetFrame(0)
            strMsg = exp.Message + vbCrLf + vbCrLf + frame.GetMethod().ToString()
        Finally
            ' This also runs on the early Return after a failed initialization, so that message is
            ' shown, but FK01_Finalize is skipped.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
