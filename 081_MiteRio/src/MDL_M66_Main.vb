' Starts the monthly rate registration program and allows only one running copy per executable
' path. It does this with a named mutex built from the executable's folder and name. Once it holds
' the mutex, it runs the shared initialisation and logs the start. It then shows MonthlyRateForm
' as the main window and calls the shared finalisation after the form closes. Any exception
' message is shown in the Finally block, and the mutex is released only when this process acquired
' it.
Option Strict On
Option Explicit On

Imports System.Threading

Module MDL_M66_Main

    Public Const C_MSGBOX_TITLE As String = "月別レート登録"
    Public Const C_PG_ID As String = "M66"

    Public Const C_TBL_RATE As String = "rate"

    '代行用によってtblNmが違うので定数化
    Public Const C_TBL_RIREKI As String = "rireki"
    Public Const C_TBL_OUTPUT As String = "output"

    Private m_mutex As System.Threading.Mutex   '多重起動防止用

    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Subメイン処理
    ''' </summary>
    Public Sub Main()
        Dim iRtn As Integer

        Dim strMsg As String = ""
        Dim mutex_name As String
        Dim bMutex As Boolean = False    ' Mutex テスト結果

        Try

            bMutex = False
            ' Backslashes are removed because Windows treats a backslash in a mutex name as a
            ' namespace separator; copies started from different folders get different names and
            ' can run side by side.
            mutex_name = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, mutex_name)

            ' A timeout of 0 tests the mutex without waiting; False means another process already
            ' owns it.
            If m_mutex.WaitOne(0, False) = False Then
                '起動している場合
                bMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                '起動していない場合
                bMutex = True

                'ビジュアルスタイルを有効にする
                Application.EnableVisualStyles()

                '文字列の描画方法を変更する
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID

                ' A nonzero result leaves Main at once, but the Finally block still runs, so the
                ' held mutex is released and any message in strMsg is shown.
                iRtn = FK01_Initialize(True, strMsg)      '初期処理
                If iRtn <> 0 Then
                    Exit Sub
                End If
                Call FK01_WriteOpeLog("起動", "")

                Dim mdiForm As New MonthlyRateForm '起動フォーム
                ' The result is read right after construction; Abort means the form is discarded
                ' without ever entering the message loop.
                If mdiForm.DialogResult = DialogResult.Abort Then
                    mdiForm.Dispose()
                Else
                    Call Application.Run(mdiForm)
                End If

                Call FK01_Finalize()
            End If

        Catch ex As Exception
            'キャッチした例外をMessageBoxで表示する
            strMsg = ex.Message & vbNewLine & vbNewLine & (New System.Diagnostics.StackTrace).GetFrame(0).GetMethod.ToString
        Finally
            'Mutexオブジェクトの開放
            '(VS.VB6で作成した物は上手く処理出来るが.net使用時に開放しないとエラーとなる為)
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only the owning thread may call ReleaseMutex, so the flag keeps the copy that failed
            ' to acquire it from calling it.
            If bMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
