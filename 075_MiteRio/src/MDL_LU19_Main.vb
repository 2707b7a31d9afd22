' Entry point of the program: blocks a second running instance with a named mutex, initialises the
' shared FK01 environment, logs the start and runs the collection-plan form, then finalises. It
' also holds m_Joken, the condition structure the report module reads when building its SQL. Any
' error text collected in strErrMsg is shown in the Finally block, and the mutex is released there
' only if this instance acquired it.
Option Strict On

Imports VBReport.Document                       'VBReport

Module MDL_LU19_Main

    Public Const C_MSGBOX_TITLE As String = "担当者別回収予定表"   'メッセージボックスタイトル
    Public Const C_MSGBOX_TITLEJI As String = "担当者別回収実績表"   'メッセージボックスタイトル
    Public Const C_PG_ID As String = "LU19"                       'プログラムID

    Private m_mutex As System.Threading.Mutex                   '二重起動防止用ミューテックス

    Public m_Joken As Joken = Nothing    '条件

    Public m_iniKeyInsatuOn As String = "PreviewOn"          '印刷後プレビュー画面で表示するか？iniキー

    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' メインプロシージャ
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strExeFileName As String
        Dim blnExecute As Boolean

        Try
            blnExecute = False
            'アプリケーション起動時の処理
            '常に[二重起動されたらメッセージを表示して終了する]
            '実行子アセンブリ名（重複しないものならOK）
            strExeFileName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            ' Backslashes are stripped from the path-based name because Windows treats a backslash
            ' in a mutex name as a namespace separator; WaitOne with a zero timeout returns False
            ' at once if another instance holds the mutex.
            m_mutex = New System.Threading.Mutex(False, strExeFileName)
            If m_mutex.WaitOne(0, False) = False Then
                blnExecute = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                            C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            Else
                blnExecute = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID

            ' A nonzero return stops start-up; the Finally block still shows any message
            ' FK01_Initialize placed in strErrMsg and still releases the mutex.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If

            'ﾛｸﾞ用Writeメソッド(起動をロギング)
            FK01.FK01_WriteOpeLog("起動", "")

            Using frmMenu As New CollectionPlanForm()
                ' The form may set its DialogResult to Abort while it is being constructed, in
                ' which case the message loop is skipped.
                If frmMenu.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmMenu)
                End If
            End Using

            FK01.FK01_Finalize()

            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the frame where the exception was
            ' thrown.
            Dim exStack As New StackTrace()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        exStack.GetFrame(0).GetMethod().ToString()
            Exit Sub

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' blnExecute becomes true only after the mutex is acquired, so ReleaseMutex is never
            ' called by an instance that does not own it.
            If blnExecute <> False Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub


End Module
