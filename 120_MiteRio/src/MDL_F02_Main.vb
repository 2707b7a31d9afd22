''' <summary>
''' Entry point that lets only one copy of the program run, by trying to take a named mutex without
''' waiting. If the mutex is taken, it sets up shared state through FK01, logs startup and runs the
''' opening stock form as the main window. Any error message, whether from initialization or from an
''' exception, is collected into one string and shown in Finally. The mutex is released only when
''' this process took ownership of it.
''' </summary>
Module MDL_F02_Main

#Region "定数定義"
    Public Const C_MSGBOX_TITLE As String = "開始在庫登録"
    Public Const C_PG_ID As String = "F02"
#End Region

#Region "変数定義"
    Private m_mutex As System.Threading.Mutex       '' ミューテックスオブジェクト
    ''' <summary>
    ''' Search condition shared with StockDataAccess. Its query and write functions read it, but
    ''' this module never assigns it.
    ''' </summary>
    Public m_Joken As StockDataAccess.Joken         '検索条件
#End Region

    Public Sub Main()
        Dim strErrMessage As String = ""    ''エラーメッセージ
        Dim strMutexNm As String            '' ミューテックス名
        ' Finally uses this flag so that it releases only a mutex this thread actually owns.
        Dim blnShoken As Boolean = False    '' ミューテックスオブジェクト初権有り

        ' The mutex name joins the executable's directory and file name and strips backslashes,
        ' because Windows treats a backslash in a mutex name as a namespace separator. WaitOne(0)
        ' below returns at once instead of blocking.
        Try
            ''起動確認処理----------------------------------------------------------------
            ''同一アプリの多重起動を抑止する
            blnShoken = False

            ''ミューテックス名=実行ファイルのパス(拡張子付、\を除く)
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ''初権を取得せず、ミューテックスオブジェクトを定義
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            ''初権を取得してみる
            If Not m_mutex.WaitOne(0, False) Then
                ''既に起動中
                blnShoken = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' No message loop is running yet, so control simply falls through to Finally with
                ' blnShoken still False, and nothing is released.
                Application.Exit()
            Else
                ''初権取得
                blnShoken = True

                ''       起動時処理-----------------------------------------------------------------
                ''ビジュアルスタイルを有効にする()
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                ''PGID設定
                FK01.gstrPgID = C_PG_ID

                ''初期処理
                If FK01.FK01_Initialize(True, strErrMessage) <> 0 Then
                    ' Skips the startup log, the form and FK01_Finalize. Finally then shows any
                    ' message that FK01_Initialize left in strErrMessage.
                    Exit Try
                End If

                ''起動ログ出力
                Call FK01.FK01_WriteOpeLog("起動", "")

                ''開始処理登録画面をコール
                Dim frmKaisi As New OpeningStockForm()
                ' The form is checked right after construction, so Abort can only come from its
                ' constructor; it signals that the form cannot start and is disposed without being
                ' shown.
                If Not (frmKaisi.DialogResult = DialogResult.Abort) Then
                    Application.Run(frmKaisi)
                Else
                    frmKaisi.Dispose()
                End If

                ''後処理
                Call FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            'トレース情報の取得
            Dim trace = New StackTrace().GetFrame(0)

            ''メッセージ
            strErrMessage = ex.Message & vbCrLf & vbCrLf & trace.GetMethod().ToString
        Finally
            ''エラーメッセージの出力
            If strErrMessage <> "" Then
                ' This is the single place where errors are reported, so both failure paths end up
                ' here.
                MessageBox.Show(strErrMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ''初権を持っていれば解除する
            If blnShoken = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
