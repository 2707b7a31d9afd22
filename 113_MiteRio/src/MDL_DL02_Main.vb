''' <summary>
''' Starts a single-instance desktop program for shipping instruction documents and holds public
''' module-level state such as query conditions, data tables, settings keys and print checkboxes.
''' Main claims a named mutex, initializes FK01, logs startup, runs the main form until it closes,
''' then finalizes FK01. Any error message is shown in Finally, and the mutex is released only when
''' this instance acquired it.
''' </summary>
Module MDL_DL02_Main

    Public m_Joken As New OrderSlipQueries.Joken
    Public m_dtDenpyo As DataTable '伝票管理データテーブル

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_dtPrintOn As DataTable '納品書印刷対象データテーブル
    Public m_dtMeisai As DataTable '納品書印刷対象データテーブル(明細20行単位)

    Public Const C_MSGBOX_TITLE As String = "出荷指示書"
    Public Const C_PG_ID As String = "DL02"

    Public Const C_DOCUMENT_TITLE_SYUKKA As String = "出荷指示書"
    Public Const C_DOCUMENT_TITLE_SOUKOSYUKKA As String = "倉庫別出荷指示書"

    Public m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Syukka", _
                                          "ZenkaiInsatuOn_SyukkaSouko"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinterName_Syukka"}

    '印刷チェックボックス配列定義
    Public m_chkInsatuOn(1) As Ctl_ColorCheck
    Public m_nowDocNm As String

    Private m_mutex As System.Threading.Mutex

    <STAThread()> _
    Public Sub Main()

        Dim sErrMsg As String = ""
        Dim bInitialized As Boolean = False

        Try
            bInitialized = False

            ' Backslashes are stripped because a mutex name treats them as a namespace separator;
            ' for example "C:\App" & "X" & ".exe" becomes "C:AppX.exe".
            Dim sAppName As String = Replace((My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe"), "\", "")
            m_mutex = New System.Threading.Mutex(False, sAppName)
            ' A zero timeout returns at once, and False means another running instance owns the
            ' mutex.
            If Not m_mutex.WaitOne(0, False) Then
                bInitialized = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                bInitialized = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)


                'ログ出力の為のPG_ID設定
                gstrPgID = MDL_DL02_Main.C_PG_ID '条件画面に移行前に表示されるエラーメッセージタイトルの設定
                ' A nonzero result exits early, and Finally still shows sErrMsg and releases the
                ' mutex.
                If FK01.FK01_Initialize(True, sErrMsg) <> 0 Then Exit Sub

                Call FK01.FK01_WriteOpeLog("起動", "")

                'FormはusingをつけるとDisposeされるので注意
                Using frm As New FRM_DL02_001
                    ' A form whose DialogResult is already Abort after construction is disposed
                    ' without being run.
                    If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using

                Call FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 is Main itself, so the message names Main rather than the throwing method.
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & sf.GetMethod.ToString

        Finally
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The mutex is released only when owned, because releasing an unowned mutex throws.
            If bInitialized Then m_mutex.ReleaseMutex() '排他制御解除

        End Try

    End Sub

End Module
