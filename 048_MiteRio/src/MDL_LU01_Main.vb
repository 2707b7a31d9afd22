''' <summary>売上明細表（LU01）の起動。受注明細表（LU06）の起動と同じ形。</summary>
Module MDL_LU01_Main

    Public Const C_MSGBOX_TITLE As String = "売上明細表"
    Public Const C_PG_ID As String = "LU01"
    Public Const C_DEFAULT_JOKEN_TOK As String = "得意先別売上明細表"
    Public Const C_DEFAULT_JOKEN_HIN As String = "商品別売上明細表"
    Public Const C_DEFAULT_JOKEN_TAN As String = "担当者別売上明細表"
    Public Const C_DEFAULT_JOKEN_DAY As String = "日付別売上明細表"

    ''' <summary>
    ''' Named from the executable's folder and file name, and held until the end of Main so that a
    ''' second start of the same executable finds it owned.
    ''' </summary>
    Private m_mutex As Threading.Mutex
    Public m_Joken As MDL_LU01_001.Joken
    ''' <summary>既定の条件名（条件名の選択画面と詳細設定が見る）</summary>
    Public ReadOnly m_defaultJoken As New List(Of String) From {C_DEFAULT_JOKEN_TOK, C_DEFAULT_JOKEN_HIN, C_DEFAULT_JOKEN_TAN, C_DEFAULT_JOKEN_DAY}
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>VB標準 Mainルーチン</summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim mutexInstanceAppName As String
        Dim bolInstanceMutex As Boolean = False

        Try

            'mutexを利用し、アプリケーションの二重起動をチェックする
            bolInstanceMutex = False
            ' DirectoryPath has no trailing separator, so folder C:\Apps and assembly LU01 give
            ' C:\AppsLU01.exe. Removing every backslash gives C:AppsLU01.exe, because a backslash
            ' in a mutex name would be read as a namespace prefix.
            mutexInstanceAppName = Replace(My.Application.Info.DirectoryPath &
                                           My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, mutexInstanceAppName)

            ' A zero timeout makes WaitOne return at once. It returns False when another process
            ' already owns the mutex.
            If (m_mutex.WaitOne(0, False) = False) Then
                bolInstanceMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

                'アプリケーションを終了
                Application.Exit()
                ' Exit Try still runs Finally, which calls FK01_Finalize. bolInstanceMutex stays
                ' False, so the mutex is not released by a process that does not own it.
                Exit Try
            End If
            bolInstanceMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'イニシャライズ処理
            FK01.gstrPgID = C_PG_ID
            ' gstrPgID is set just before this so initialization sees this program's ID. Any
            ' non-zero return ends startup, and strErrMsg, which is passed in, is shown by Finally
            ' if it is not empty.
            Dim iRetCD As Integer = FK01.FK01_Initialize(True, strErrMsg)

            If iRetCD <> 0 Then
                Exit Try
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            'フォームの生成
            Using MainForm As New FRM_LU01_001
                If MainForm.DialogResult = DialogResult.Abort Then
                    'メインフォームをロードできない場合は終了
                Else
                    '初期画面の表示
                    Application.Run(MainForm)
                End If
            End Using


        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names Main rather than the method that threw.
            Dim st As New StackTrace() '現メソッド呼出し元の情報を取得
            Dim stFrame As StackFrame = st.GetFrame(0) '先頭のフレームは現メソッドの情報
            strErrMsg = (ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ToString)

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
            'アプリケーション終了処理
            Call FK01.FK01_Finalize()

            ' Only the owner may release a mutex, so release happens only after WaitOne succeeded.
            If bolInstanceMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
