Imports System.Threading

Friend Module MDL_M09_Main

    Public Const C_MSGBOX_TITLE As String = "印刷用商品ｺｰﾄﾞ登録"

    Public Const C_PG_ID As String = "M09"
    ''' <summary>
    ''' Kept in a module field so the named mutex lives for the whole run of Main, and other
    ''' launches see it as held until the Finally block releases it.
    ''' </summary>
    Private m_mutex As Mutex

    Public m_clsHinInsatu As CLS_M09_HinInsatu
    Public m_kengenUpd As Boolean
    Public m_kengenHyj As Boolean

    <STAThread()> _
    Sub Main()
        Dim msg As String = ""
        Dim strProcName As String
        Dim mutexFlg As Boolean = False

        Try
            mutexFlg = False
            '二重起動させない対応
            strProcName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is built from the executable's directory plus assembly name, so the same
            ' program copied into another folder gets a different mutex and can run alongside this
            ' one.
            m_mutex = New Mutex(False, strProcName)
            ' Timeout 0 tests ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                mutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' Set only once the mutex is owned, so Finally releases only what was acquired.
            mutexFlg = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            gstrPgID = C_PG_ID

            '共通部初期処理
            If FK01_Initialize(True, msg) <> 0 Then
                ' Exit Sub inside the Try still runs Finally, so the owned mutex is released and
                ' any text in msg is shown.
                Exit Sub
            End If

            'フォームロード
            FK01_WriteOpeLog("起動", "")
            Using frmMain As New FRM_M09_001
                ' A main form that already set Abort while being constructed is disposed without
                ' running.
                If frmMain.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frmMain)
                End If
            End Using

            '共通部終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            ' The StackTrace is created here in the Catch, so frame 0 is Main itself, not the
            ' method that threw.
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ToString
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If mutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
