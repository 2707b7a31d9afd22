''' <summary>
''' Starts the FB data creation program and allows only one running copy at a time. A named mutex
''' blocks a second copy. The program then runs global setup, writes an operation log entry, shows
''' the transfer form through Application.Run, and runs global cleanup. Any error message built
''' along the way is shown once in the Finally block, and the mutex is released only if this process
''' acquired it.
''' </summary>
Module MDL_F51_Main
    '*** 定数定義 ***
    Public Const C_MSGBOX_TITLE As String = "FBデータ作成"
    Public Const ProgramId As String = "F51"
    Public Const C_ERROR_SUCCESS As Integer = 0      '処理結果：正常
    Public Const C_INI_COM_SUCCESS As Integer = 0    'Com05_IniGet：正常

    '*** 変数定義 ***
    Private m_mutex As System.Threading.Mutex
    '*** 各フォームのインスタンスを作成 ***
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ' ********************************************************************************
    '  機能      : Main処理
    '  返り値    : なし
    '  機能説明  : 
    '  備考      :
    ' ********************************************************************************
    Public Sub Main()
        Dim strErrMsg As String = ""                                ' エラーメッセージ
        Dim sMutexName As String = ""                               'ミューテックス名
        Dim CheckMutex As Boolean = False                           'ミューテックス取得状況
        Try
            CheckMutex = False
            ' ======================================================
            '  多重起動ﾁｪｯｸ
            ' ======================================================
            sMutexName = Replace(My.Application.Info.DirectoryPath _
                                 & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the full exe path with every backslash removed, so copies started from
            ' the same folder share one mutex and a copy in another folder gets its own.
            ' WaitOne(0) below tests the mutex without blocking.
            m_mutex = New System.Threading.Mutex(False, sMutexName)
            ' アプリケーションが既に起動しているかどうかを調べる 
            If m_mutex.WaitOne(0, False) = False Then
                ' 既に起動していると判断する
                CheckMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                ' CheckMutex gates ReleaseMutex in the Finally block, because releasing a mutex
                ' this thread does not own throws.
                CheckMutex = True                                   ' ミューテックス取得成功
                ' ======================================================
                '  初期処理
                ' ======================================================
                ' ビジュアルスタイルを有効にする
                Application.EnableVisualStyles()
                ' コントロールの既定のテキスト描画を互換性のある GDI テキスト・レンダリング・エンジンに設定
                Application.SetCompatibleTextRenderingDefault(False)
                ' PG-IDをセット
                FK01.gstrPgID = ProgramId
                ' グローバル環境変数の設定処理
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    ' Exit Sub still runs the Finally block, so the mutex is released and any
                    ' message left in strErrMsg by the failed initialization is shown.
                    Exit Sub
                End If
                ' ログ書き込み「起動」
                FK01.FK01_WriteOpeLog("起動", "")
                ' メイン画面初期表示
                Using frmMainMenu As FbTransferForm = New FbTransferForm
                    ' The form is run only if its DialogResult is not Abort right after
                    ' construction.
                    If frmMainMenu.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMainMenu)
                    End If
                End Using
                ' グローバル環境変数の後処理
                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' GetFrame(0) of a new StackTrace is Main itself, so the message names this method and
            ' not the place where the exception was thrown.
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ToString
        Finally
            ' エラーが発生していたら表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ミューテックスを開放
            If CheckMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
