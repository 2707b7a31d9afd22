''' <summary>
''' Holds the program's entry point and its session-wide state. Main allows one running copy per
''' executable path through a named mutex, sets FK01's program ID and initialises it, and then runs
''' the main form. When that form comes back from construction with DialogResult Abort, it is
''' disposed instead of being run. Main then finalises FK01. Error text from initialisation or from
''' an exception is gathered in strErrMsg and shown once in Finally, where the mutex is also
''' released if this process owns it.
''' </summary>
Module MDL_M91_Main
    ''' <summary>ﾒｯｾｰｼﾞﾎﾞｯｸｽのタイトル</summary>
    Public Const C_MSGBOX_TITLE = "予算登録"

    ''' <summary>プログラムID</summary>
    Public Const C_PG_ID = "M91"

#Region "モジュール変数"
    '多重起動を抑止するmutex
    Private m_mutex As System.Threading.Mutex

    ''' <summary>個別処理起動Form</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '初期起動単位で保持保持するクラス定義
    Public m_clsYsn As BudgetMaster              'メイン処理Ｃｌａｓｓ

    '初期起動単位で保持保持する変数
    Public m_kengenUpd As Boolean               '更新権限あり(=True)、参照のみ(=False)

    '初期起動単位で保持保持する変数
    Public m_kengenHyj As Boolean               '権限内事業所(=True)、権限外事業所(=False)
#End Region


    ''' <summary>起動パラメタチェック</summary>
    ''' <remarks></remarks>
    <STAThread>
    Public Sub Main()
        ' Filled by FK01_Initialize or by the Catch block; any non-empty value is shown in
        ' Finally.
        Dim strErrMsg As String = ""
        Dim strPgTitle As String
        ' Tracks mutex ownership so that Finally releases the mutex only when WaitOne succeeded.
        Dim blnMutext As Boolean = False

        Try

            'アプリケーション名より多重起動チェック
            blnMutext = False
            ' Backslashes are removed because they are reserved in mutex names. For example,
            ' "C:\App" & "M91.exe" becomes "C:AppM91.exe".
            strPgTitle = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strPgTitle)
            ' A timeout of 0 returns immediately; False means another process already holds the
            ' mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutext = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Finally still runs, but it releases nothing and shows no second message.
                Exit Sub
            End If

            blnMutext = True

            ' アプリケーションに視覚スタイルを適用します
            Application.EnableVisualStyles()
            ' テキスト描画互換を使用する場合 (テキストを適用した描画コントロールを
            ' 既定 GDI+ サポートを使用しているコントロールと交ぜる場合に必要です) 、
            ' UseCompatibleTextRendering を False にします
            Application.SetCompatibleTextRenderingDefault(False)

            'ﾌﾟﾛｸﾞﾗﾑID設定
            FK01.gstrPgID = C_PG_ID
            '初期処理実行
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub

            '起動ログ
            FK01.FK01_WriteOpeLog("起動", "")

            'メインForm
            Dim frmMain As New BudgetRegistrationForm
            ' When the constructor leaves DialogResult set to Abort, the form is disposed without
            ' a message loop, and FK01_Finalize still runs.
            If frmMain.DialogResult <> Windows.Forms.DialogResult.Abort Then
                Application.Run(frmMain)
            Else
                frmMain.Dispose()
            End If

            '終了処理実行
            FK01.FK01_Finalize()

        Catch ex As Exception

            ' The trace is taken here, so frame 0 is Main itself, not the method that threw.
            Dim strStackFrame As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & strStackFrame.GetFrame(0).GetMethod.ToString()

        Finally

            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, _
                    Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            'アプリケーション名より多重起動チェック Mutext解放
            If blnMutext = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
