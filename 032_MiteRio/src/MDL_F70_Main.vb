' Single-instance entry point: a named mutex built from the install folder and assembly name
' blocks a second copy with a warning. Otherwise it sets up visual styles, runs the shared
' initialization, logs the start, shows the code-change form modally and finalizes. Any exception
' or initialization error text ends in one message box in Finally, where the mutex is also
' released if this process took it.
Imports MiteRio.CodeChangeModule

''' <summary>
''' メインモジュール
''' </summary>
''' <remarks></remarks>
Module MDL_F70_Main

    ''' <summary>メッセージボックスのタイトル</summary>
    Public Const C_MSGBOX_TITLE As String = "コード変更"

    ''' <summary>プログラムID</summary>
    Public Const C_PG_ID As String = "F70"

	''' <summary>多重起動チェック用Mutex</summary>
	Private m_mutex As System.Threading.Mutex

    ''' <summary>対象テーブル</summary>
    Public m_taisyoM As enmTaisyo
    ''' <summary>変更日時</summary>
    Public m_chgTime As String
    ''' <summary>変更情報リスト</summary>
    Public m_ChgList As New List(Of ChgInfo)
    ''' <summary>件数更新</summary>
    Public m_updCnt As Integer
    ''' <summary>件数挿入</summary>
    Public m_insCnt As Integer
    ''' <summary>処理中フォーム</summary>
    Public m_frmSyori As FRM_COM09_001

    ''' <summary>
    ''' メインモジュール　
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Public Sub Main()

        Dim strTmpErr As String = ""            'エラーメッセージ
        Dim strMutexName As String              'Mutex名
        Dim bMutex As Boolean = False           '多重起動チェックフラグ

        Try

            '多重起動チェック開始
            bMutex = False

            '多重起動をチェックするためのMutex名を作成する
            'アプリケーション名を取得
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            ' Removing the backslashes yields a name without path separators, so copies started
            ' from the same folder share one mutex while copies in other folders do not; it starts
            ' unowned, and WaitOne(0) below tries to take it without waiting.
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            '多重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                '多重起動の場合
                bMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '処理を抜ける
                Application.Exit()
            Else
                ' Set only after WaitOne succeeds, so Finally calls ReleaseMutex only when this
                ' thread owns the mutex.
                bMutex = True
                'ビジュアルスタイルを有効にする
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                gstrPgID = C_PG_ID
                ' A nonzero result leaves Main without FK01_Finalize, but Finally still shows any
                ' text returned in strTmpErr and releases the mutex.
                If FK01_Initialize(True, strTmpErr) <> 0 Then
                    Exit Sub
                End If
                Call FK01_WriteOpeLog("起動", "")

                Using frmMain As New CodeChangeForm
                    ' The form is run only if its DialogResult is not already Abort right after
                    ' construction.
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        'メイン処理
                        Application.Run(frmMain)
                    End If
                End Using

                '終了処理
                Call FK01_Finalize()
            End If

        Catch ex As Exception
            'エラー情報取得
            Dim st As New System.Diagnostics.StackTrace()
            'スタックトレースの先頭のフレームからメソッド情報を取得する
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' Frame 0 of a StackTrace created here names Main, not the method that threw.
            strTmpErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()
        Finally

            If strTmpErr <> "" Then
                MessageBox.Show(strTmpErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '多重起動チェック中の場合、Mutexを解放する
            If bMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
