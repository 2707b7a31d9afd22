' Starts the quote update history viewer as a single instance, using a named mutex built from the
' executable path so a second launch is refused. When the mutex is acquired, it sets the program
' ID from the executable name, runs FK01 initialization, logs startup, runs the main form, then
' calls FK01_Finalize. The Finally block shows strMsg if it is non-empty, including after an early
' Exit Sub, and then releases the mutex.
Option Strict Off
Option Explicit On

Module MDL_Main

    'メッセージボックスのタイトル
    Public Const C_MSGBOX_TITLE As String = "見積更新履歴照会"

    Public Const C_PG_ID As String = "DR01"

    ''' <summary>
    ''' Kept at module level so the mutex object stays referenced for as long as the form runs.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    '入力欄指定文字
    Public g_sMemo As String = ""
    Public g_sVessel As String = ""
    Public g_sShipVia As String = ""

    Public Sub Main()

        Dim strMsg As String = ""
        Dim appExePath As String
        Dim objStackTrace As System.Diagnostics.StackTrace
        Dim objStackFrame As System.Diagnostics.StackFrame
        Dim hasHandle As Boolean = False

        Try

            'アプリケーション起動パスの取得
            'インナーで返された値から円マークを消去(id名としては円マークは使用できない）
            appExePath = Replace(System.Windows.Forms.Application.ExecutablePath, "\", "")
            'アプリケーション名（パス付）でミューテックス名を生成する
            m_mutex = New System.Threading.Mutex(False, appExePath)

            '二重起動チェック
            If Not m_mutex.WaitOne(0, False) Then
                '既に起動していると判断する
                hasHandle = False

                ' hasHandle stays False on this path, so Finally does not release a mutex this
                ' process never acquired.
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                'まだ起動していないと判断する
                hasHandle = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'FK01初期化関数の呼び出し
                gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath), "FkHb_", "")   'DR01 from the menu, D01S as the slips start it (FkHb_D01S.exe)
                If FK01_Initialize(True, strMsg) <> 0 Then
                    Exit Sub
                End If

                'ログ書き込み　プログラム起動
                FK01_WriteOpeLog("起動", "")

                'メニュー画面の起動
                Dim frmA1010101 As New FRM_DR01_001()
                ' The form's constructor can set DialogResult to Abort to cancel startup, in which
                ' case the form is disposed and never shown.
                If frmA1010101.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                    frmA1010101.Dispose()
                Else
                    System.Windows.Forms.Application.Run(frmA1010101)
                End If

                'FK01後処理関数の呼び出し
                FK01_Finalize()
            End If

        Catch ex As System.Exception
            '例外が発生した時の処理
            objStackTrace = New System.Diagnostics.StackTrace()
            ' Frame 0 of a trace taken here is Main itself, so the message names this method, not
            ' where the exception was thrown.
            objStackFrame = objStackTrace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'ミューテックス開放
            If hasHandle Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
