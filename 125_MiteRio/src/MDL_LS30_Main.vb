''' <summary>
''' Starts the payable balance report program as a single instance. It builds a mutex name from the
''' executable's folder and file name, warns and quits if another process holds it, and otherwise
''' runs the FK01 initialization, shows FRM_LS30_001, and finalizes. The search conditions and
''' processing form are held publicly at module level. Any error message is shown once in the
''' Finally block.
''' </summary>
Module MDL_LS30_Main

    Public Const C_MSGBOX_TITLE As String = "買掛残高一覧表"

    ''' <summary>
    ''' PG_ID
    ''' </summary>
    Public Const C_PG_ID As String = "LS30"

    '排他用変数
    Dim m_mutex As System.Threading.Mutex

    '検索条件入力用
    ''' <summary>
    ''' 検索条件
    ''' </summary>
    Public m_Joken As PayableBalanceReport.Joken = New PayableBalanceReport.Joken


    '処理実行フォーム用
    ''' <summary>
    ''' 処理実行フォーム
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '----- <メイン処理

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    <STAThread>
    Public Sub Main()
        '----- <変数宣言
        Dim strErrMessage As String = ""    'エラーメッセージ
        Dim strMutex As String
        Dim blnRet As Boolean = False
        '----->

        Try

            '----- 初期処理
            blnRet = False

            ' DirectoryPath has no trailing backslash, and backslashes are stripped because
            ' Windows reserves them in mutex names; e.g. folder C:\App with assembly LS30 gives
            ' C:\AppLS30.exe, then C:AppLS30.exe.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            '２重起動のミューテックスを作成。
            '注) フォルダとファイル名をミューテックス名として利用しているため、2重起動に関しては別フォルダで
            '同一プログラムを実行した場合でも 2重起動と判定されます。

            'ミューテックス作成
            m_mutex = New System.Threading.Mutex(False, strMutex)

            'ミューテックス獲得
            If m_mutex.WaitOne(0, False) = False Then
                '取得できない場合=既に起動済み

                blnRet = False

                'エラー表示
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                'アプリケーションを終了
                Application.Exit()

            Else
                '取得できる場合=まだ起動されていない

                blnRet = True

                ' These must run before any form is created in this process, so they come before
                ' the login form is constructed.
                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'システム全体設定の読み込み処理
                FK01.gstrPgID = C_PG_ID

                '初期処理(第二引数は初期処理でエラーが発生した場合のエラーメッセージが返されます）
                If FK01.FK01_Initialize(True, strErrMessage) = 0 Then

                    'ログ記録
                    FK01.FK01_WriteOpeLog("起動", "")

                Else
                    ' Leaving here still passes through Finally, so the initialization error
                    ' message is shown and the acquired mutex is released.
                    Exit Sub
                End If

                '----- フォームのインスタンス作成----->
                Using frmLogin As New FRM_LS30_001

                    ' A form whose DialogResult is already Abort right after construction is never
                    ' run, but Using still disposes it.
                    If frmLogin.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        Application.Run(frmLogin)
                    End If

                End Using


                '終了処理
                FK01.FK01_Finalize()
            End If
        Catch ex As System.Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            ' Frame 0 of a freshly built StackTrace is Main itself, not the method that threw, so
            ' the text always names Main.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()

        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' ReleaseMutex throws when the mutex is not owned, so only the run that acquired it
            ' through WaitOne releases it.
            If blnRet = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
