' Starts the unpaid-balance list program. It refuses a second instance with a named mutex,
' initializes the FK01 runtime, runs the main form and then finalizes. m_Joken and m_frmSyori live
' here so the form and the data code share them.
Imports System.Threading

''' <summary>
''' 未払残高一覧表（LS33）の起動モジュール。フォルダにはデータモジュール（MDL_LS33_001）しか無かったため、
''' そのモジュールが読む m_Joken・m_frmSyori と Sub Main を、兄弟の買掛残高一覧表（LS30）の Main にならって書いたもの。
''' </summary>
Module MDL_LS33_Main

    Public Const C_MSGBOX_TITLE As String = "未払残高一覧表"

    ''' <summary>PG_ID</summary>
    Public Const C_PG_ID As String = "LS33"

    '多重起動チェック
    Private m_mutex As Mutex

    ''' <summary>検索条件</summary>
    Public m_Joken As MDL_LS33_001.Joken = New MDL_LS33_001.Joken

    ''' <summary>処理実行フォーム</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>メイン処理</summary>
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim blnMutexGeted As Boolean = False

        Try
            ' Backslashes are stripped from the path because a backslash in a mutex name is read
            ' as a namespace prefix. WaitOne(0) returns at once.
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            End If
            blnMutexGeted = True

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID

            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            FK01.FK01_WriteOpeLog("起動", "")

            Using frm As New FRM_LS33_001
                ' Abort means the constructor already reported an error, so the form is not run.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Released only when acquired, because ReleaseMutex throws for a mutex this thread
            ' does not own.
            If blnMutexGeted Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
