''' <summary>
''' Starts the program as a single instance and holds module-level state that its forms share. That
''' state includes the search conditions, the data tables, the progress form, and the ini key names
''' for the two print targets. Main takes a named mutex and runs FK01_Initialize, then shows
''' FRM_DL01_001 inside a Using block, then calls FK01_Finalize. Any exception becomes a message of
''' ex.Message plus the signature of the current method. Finally shows that message and releases the
''' mutex.
''' </summary>
Module MDL_DL01_Main
    Public Const C_MSGBOX_TITLE As String = "見積書"
    Public Const C_PG_ID As String = "DL01"

    ''' <summary>
    ''' Public module fields, so FRM_DL01_001 and any other form of the program read and replace the
    ''' same instances.
    ''' </summary>
    Public m_Joken As New Joken
    Public m_dtDenpyo As DataTable '伝票管理データテーブル

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_dtPrintOn As DataTable '見積書印刷対象データテーブル
    Public m_dtMeisai As DataTable '見積書印刷対象データテーブル(明細行単位)

    '0：見積書　1：見積書控え
    Public m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Mitumori", _
                                          "ZenkaiInsatuOn_MitumoriHikae"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinterName_Mitumori", _
                                           "ZenkaiPrinterName_MitumoriHikae"}

    Private m_mutex As System.Threading.Mutex

    <STAThread()> _
    Public Sub Main()

        Dim sErrMsg As String = ""
        ' This flag actually tracks mutex ownership. It turns True as soon as WaitOne succeeds, so
        ' Finally releases the mutex even when FK01_Initialize fails later.
        Dim bInitialized As Boolean = False

        Try
            bInitialized = False

            ' Backslashes are stripped because Windows treats them in mutex names as namespace
            ' separators.
            Dim sAppName As String = Replace((My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe"), "\", "")
            m_mutex = New System.Threading.Mutex(False, sAppName)
            If Not m_mutex.WaitOne(0, False) Then
                bInitialized = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                bInitialized = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID
                If FK01.FK01_Initialize(True, sErrMsg) <> 0 Then Exit Sub

                Call FK01.FK01_WriteOpeLog("起動", "")

                ' Using disposes the form in both cases, whether it ran or whether it reported
                ' Abort from its constructor.
                Using frm As New FRM_DL01_001
                    If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using

                Call FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is Main, so the text always gives Main's signature.
            sErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ToString

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If bInitialized Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
