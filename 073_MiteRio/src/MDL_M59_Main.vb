''' <summary>
''' Starts the program: it allows only one running instance by holding a named mutex, prepares
''' Windows Forms rendering, initializes and logs through FK01, runs the main form and then
''' finalizes. Any error message is shown in Finally, and the mutex is released there only if this
''' process acquired it. Module-level public fields hold shared class instances and permission
''' flags.
''' </summary>
Module MDL_M59_Main

    '共通メッセージＢＯＸタイトル
    Public Const C_MSGBOX_TITLE As String = "構成品登録"
    Public Const C_PG_ID As String = "M59"

    'アプリケーション・ミューテックス
    Private m_mutex As System.Threading.Mutex

    '構成品マスタクラス
    Public m_clsKousei As CLS_M59_Kousei
    Public m_clsHin As CLS_M52_Hin

    '権限
    '表示権限
    Public m_kengenHyj As Boolean

    '登録権限
    Public m_kengenAdd As Boolean

    '更新権限
    Public m_kengenEdt As Boolean

    '削除権限
    Public m_kengenDel As Boolean

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()> _
    Sub Main()

        Dim msgErr As String = "" '返信値

        'アプリケーションの二重起動を抑止
        Dim apsPath As String
        Dim bFirst As Boolean = False

        Try
            bFirst = False
            ' Backslashes are reserved in mutex names, so they are stripped; for example "C:\App"
            ' plus "X.exe" becomes "C:AppX.exe".
            apsPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, apsPath)
            ' A zero timeout tries to take the mutex without waiting, and a False result means
            ' another instance already holds it.
            If Not m_mutex.WaitOne(0, False) Then
                bFirst = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            End If
            ' bFirst becomes True only after the mutex has been acquired, because ReleaseMutex
            ' throws when the calling thread does not own it.
            bFirst = True

            '///////////////////////////////////////////////////////////////////////////////////////////////////
            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            'テキスト等の描画を、GDI+に変える
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID

            '初期処理
            If (FK01.FK01_Initialize(True, msgErr) <> 0) Then
                ' When initialization returns a nonzero result, startup stops here, and any text
                ' it placed in msgErr is shown by Finally.
                Exit Sub
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("起動", "")

            '///////////////////////////////////////////////////////////////////////////////////////////////////
            Using objForm As New PartsCompositionForm
                ' Checking DialogResult lets a form that set Abort during construction be disposed
                ' without ever being shown.
                If objForm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objForm)
                End If
            End Using

            '終了処理
            FK01.FK01_Finalize()

            '///////////////////////////////////////////////////////////////////////////////////////////////////

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ToString
        Finally
            If msgErr <> "" Then
                MessageBox.Show(msgErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bFirst Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


End Module
