''' <summary>
''' Starts this program as a single instance: a named mutex, built from the executable's folder and
''' file name, is tried without waiting, and a second copy warns and exits. The first copy sets the
''' program ID and runs the shared initialisation. It then logs the start and shows the main form
''' unless that form already reports Abort, and finalises afterwards. Errors are shown in Finally,
''' which releases the mutex only when this copy took it.
''' </summary>
Module MDL_F92_Main
    Public Const C_MSGBOX_TITLE As String = "WebReportアカウント追加"
    Public Const C_PG_ID As String = "F92"

    Public m_clsToksk As CLS_M32_Toksk
    Public m_listRenkeiKbn As New List(Of MstDef.gtypValList)

    Public m_kengenHyj As Boolean                             '権限(表示)
    Public m_kengenUpd As Boolean                             '権限(更新)

    Private m_mutex As System.Threading.Mutex

    <STAThread()> _
    Public Sub Main()

        Dim sErrMsg As String = ""
        Dim bInitialized As Boolean = False

        Try
            bInitialized = False

            ' Backslashes are removed from the joined path, so a folder "C:\App" with "F92.exe"
            ' gives the name "C:AppF92.exe".
            Dim sAppName As String = Replace((My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe"), "\", "")
            m_mutex = New System.Threading.Mutex(False, sAppName)
            ' A timeout of 0 tests without blocking; False means another process already owns the
            ' mutex.
            If Not m_mutex.WaitOne(0, False) Then
                bInitialized = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                bInitialized = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID
                ' A nonzero return leaves at once and skips FK01_Finalize, but Finally still shows
                ' the initialiser's message and releases the mutex.
                If FK01.FK01_Initialize(True, sErrMsg) <> 0 Then Exit Sub

                Call FK01.FK01_WriteOpeLog("起動", "")

                Using frm As New FRM_F92_001
                    If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using

                Call FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            sErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ToString

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Only an owned mutex may be released, so this depends on WaitOne having succeeded.
            If bInitialized Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
