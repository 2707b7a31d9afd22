' Entry-point module that allows one running copy at a time through a named mutex. It then runs
' shared start-up, writes a start log entry, shows the main form and runs shared shutdown. Its
' public fields hold the business logic object, a list of use categories, an availability flag and
' permission flags for the rest of the program to read. Any error is shown in a message box, and
' the mutex is released only if this process took it.
Imports VB = Microsoft.VisualBasic

Module MDL_M34_Main

    Private m_mutex As System.Threading.Mutex                   '多重起動チェック用
    Public m_clsChokuso As CLS_M34_Chokuso                      'ビジネスロジッククラス
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)     '使用区分リスト
    Public m_CanUseUnsou As Boolean                             '運送会社マスタを使用可能かどうか

    Public Const C_PG_ID As String = "M34"
    Public Const C_PGID_UNSOU As String = "M35"
    Public Const C_MSGBOX_TITLE As String = "直送先登録"

    '権限
    Public m_kengenHyj As Boolean               '表示権限
    Public m_kengenAdd As Boolean               '登録権限
    Public m_kengenEdt As Boolean               '修正権限
    Public m_kengenDel As Boolean               '削除権限

    <STAThread()> _
    Public Sub Main()
        Dim strError As String = ""
        Dim bMutex As Boolean = False
        Try
            bMutex = False
            ' Backslashes are removed because Windows reads a backslash in a mutex name as a
            ' namespace separator. For example, "C:\Tools" and "App" become "C:ToolsApp.exe".
            Dim strNAME As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strNAME)
            '多重起動チェック
            If Not m_mutex.WaitOne(0, False) Then
                bMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                bMutex = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '共通初期処理
                gstrPgID = C_PG_ID
                If FK01_Initialize(True, strError) <> 0 Then
                    ' A nonzero result ends start-up here. Finally still runs, but FK01_Finalize
                    ' is skipped.
                    Exit Sub
                End If

                '開始ログを保存する
                FK01_WriteOpeLog("起動", "")

                '初期画面を開く
                Dim fMain As New DirectDestinationForm
                ' A form whose constructor set Abort is disposed without being shown.
                If fMain.DialogResult = Windows.Forms.DialogResult.Abort Then
                    fMain.Dispose()
                Else
                    Application.Run(fMain)
                End If

                ' 共通終了処理
                Call FK01_Finalize()
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 is Main itself, so the message names this method.
            strError = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If strError <> "" Then
                MessageBox.Show(strError, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' bMutex guards the release because ReleaseMutex throws when the calling thread does
            ' not own the mutex.
            If bMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
