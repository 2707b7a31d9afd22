''' <summary>
''' Starts the program as a single instance. It claims a named mutex built from the executable's
''' path without waiting, and a second copy only shows a warning and quits. The copy that owns the
''' mutex sets visual styles and the program ID, runs FK01_Initialize, logs start-up, and shows
''' FRM_LZ16_001 as the main form unless that form already reports Abort. It then calls
''' FK01_Finalize, and any error is collected into one message shown at the end.
''' </summary>
Module MDL_LZ16_Main

    '定数定義部
    Public Const C_PG_ID As String = "LZ16"
    Public Const C_MSGBOX_TITLE As String = "予定在庫一覧表"

    '共通変数定義部
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ''' <summary>
    ''' Selection criteria that the query builders in StockListConditions read directly, so it must
    ''' be filled before any of them runs.
    ''' </summary>
    Public m_Joken As StockListConditions.Joken


    '変数定義部
    Private m_mutex As System.Threading.Mutex    '多重起動チェック用ミューテックス

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim blnInitialized As Boolean = False
        Dim strMutexName As String


        Try
            blnInitialized = False

            '多重起動チェック（チェック方法の詳細は参照資料参照）
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            '名前は適当なものであればよい
            'ミューテックスの作成
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                'ミューテックスを得られなかった場合は、すでに起動していると判断する
                blnInitialized = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else

                ' Set only once the mutex is owned, because the Finally block releases it on this
                ' flag and releasing an unowned mutex throws.
                blnInitialized = True
                '通常処理
                'アプリケーションの設定
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'システム固有情報の設定
                gstrPgID = C_PG_ID

                ' On failure, the Finally block still shows the returned message and releases the
                ' mutex, but FK01_Finalize is skipped.
                If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub

                '起動ログ書き込み
                FK01_WriteOpeLog("起動", "")

                '処理開始
                Using frmSyori As New FRM_LZ16_001
                    ' If the form already reports Abort after construction, the message loop is
                    ' never started and start-up ends here.
                    If frmSyori.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmSyori)
                    End If
                End Using

                FK01_Finalize()

            End If
        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ToString

        Finally
            'エラーメッセージがある場合表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'ミューテックスの解放
            If blnInitialized = True Then m_mutex.ReleaseMutex()
        End Try

    End Sub

End Module
