' Starts the program as a single instance. A named mutex built from the executable path blocks a
' second copy; after that, shared initialization runs, the start is logged and the list form runs
' in a message loop before finalization. The Finally block shows any collected error message and
' releases the mutex only if this instance acquired it.
Option Strict On
Option Explicit On

Module MDL_LS45_Main
    Public Const C_MSGBOX_TITLE As String = "輸出経費リスト"
    Public Const ProgramId As String = "LS45"

    '多重起動防止用オブジェクト
    Private m_mutex As System.Threading.Mutex

    Public m_Joken As Joken
    Public m_frmSyori As FRM_COM09_001

    'INIファイル用キー項目
    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"

    Public Sub Main()
        Dim strErrMsg As String = "" '汎用エラーメッセージ格納
        Dim strExePath As String    '実行ファイルパス&オブジェクト名
        Dim blnMutexFlg As Boolean = False  '多重起動エラーチェック用

        Try
            blnMutexFlg = False

            '二重起動チェック
            strExePath = Replace(My.Application.Info.DirectoryPath & _
                                My.Application.Info.AssemblyName & ".exe", _
                                "\", "")
            ' Backslashes are removed because Windows reads a backslash in a mutex name as a
            ' namespace prefix; every copy started from the same path gets the same name.
            m_mutex = New System.Threading.Mutex(False, strExePath)
            ' A zero timeout tests ownership without blocking.
            If m_mutex.WaitOne(0, False) = False Then
                '多重起動エラー処理
                blnMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                blnMutexFlg = True

                'コントロールのVisualStyleを使用する
                Application.EnableVisualStyles()
                'Labelコントロールの描画をGDI+準拠にする
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = ProgramId

                '初期処理
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    ' Exit Sub still passes through Finally, which shows any message and releases
                    ' the mutex.
                    Exit Sub
                End If

                '起動ログ書込み
                Call FK01_WriteOpeLog("起動", "")

                'メイン処理
                Using frmSyori As New ExpenseListForm
                    ' If the new form already reports Abort, Application.Run is skipped but
                    ' FK01_Finalize still runs.
                    If frmSyori.DialogResult = Windows.Forms.DialogResult.Abort Then
                        '中止
                    Else
                        Application.Run(frmSyori)
                    End If
                End Using

                '終了処理
                FK01_Finalize()

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If

            ' ReleaseMutex is called only when this instance owns the mutex, since releasing an
            ' unowned mutex throws.
            If blnMutexFlg = True Then
                'ソフトの終了処理（２重起動防止用）
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
