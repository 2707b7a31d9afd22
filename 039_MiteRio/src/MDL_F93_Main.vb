' Starts the WebReport publication settings program as a single instance. A named mutex derived
' from the executable path blocks a second launch, and then FK01 initialization, a startup log
' entry, the PublicationSettingsForm message loop and FK01_Finalize run in that order. Any message
' left in strErr is shown as Main ends.
Option Strict On
Option Explicit On


Module MDL_F93_Main
    Public Const C_MSGBOX_TITLE As String = "WebReport公開設定"
    Public Const C_PG_ID As String = "F93"

    '連携区分
    Public m_listRenkeiKbn As New List(Of MstDef.gtypValList)

    'WR使用区分
    Public m_listWRSiyoKbn As New List(Of MstDef.gtypValList)

    Private m_mutex As System.Threading.Mutex
    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_clsToksk As CLS_M32_Toksk

    Public m_kengenHyj As Boolean
    Public m_kengenUpd As Boolean

    Public Sub Main()
        Dim strErr As String = ""
        Dim mutexCreated As Boolean = False
        Dim cmdName As String

        Try
            mutexCreated = False
            ' Backslashes are stripped because a mutex name may contain one only after a namespace
            ' prefix, and the same path yields the same name in every instance.
            cmdName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, cmdName)

            ' WaitOne(0) tests ownership without waiting. mutexCreated lets Finally release only a
            ' mutex this instance owns.
            If Not m_mutex.WaitOne(0, False) Then
                '既に起動していると判断する
                mutexCreated = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                mutexCreated = True
                '通常通り起動
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理コール
                FK01.gstrPgID = C_PG_ID
                ' Exiting here still runs Finally, which shows the initialization message and
                ' releases the mutex, but FK01_Finalize is skipped.
                If FK01.FK01_Initialize(True, strErr) <> 0 Then Exit Sub

                '起動ログ作成
                FK01.FK01_WriteOpeLog("起動", "")

                Dim wfrmMain As PublicationSettingsForm = New PublicationSettingsForm
                If wfrmMain.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(wfrmMain)
                Else
                    wfrmMain.Dispose()
                End If

                '終了
                FK01.FK01_Finalize()
            End If
            Exit Sub
        Catch ex As Exception
            'エラー処理
            Dim stbuf As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = stbuf.GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ToString()
        Finally
            '後処理
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If mutexCreated = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
