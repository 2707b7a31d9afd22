''' <summary>
''' Entry point for the backup tool: it allows one running copy per install folder through a named
''' mutex, runs shared initialization, then either calls BatchBackup without a window when the fifth
''' argument is batch, or shows the backup form. Errors gathered anywhere are shown in one message
''' box in Finally, and the mutex is released only if this process acquired it.
''' </summary>
Module MDL_F15_Main

    '２重起動阻止処理用ミューテックス
    Private m_mutex As System.Threading.Mutex
    Public Const C_MSGBOX_TITLE As String = "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ"
    Public Const C_PG_ID As String = "F15"

    Public MC_RIREKI_SU As Int32 = 5
    Public m_rirekiSu As Int32

    Public m_dafaultFileNm As String

    Public m_backupDir As String
    Public m_backupFileNm As String
    Public m_backupPath As String

    Public m_copyDir As String
    Public m_copyPath As String


    <STAThread()>
    Public Sub Main()

        Dim lc_ErrMsg As String = ""
        Dim lc_mutexNm As String
        Dim lc_mutexGet As Boolean = False

        Try
            lc_mutexGet = False
            ' A backslash in a mutex name is reserved for a namespace prefix, so it is removed.
            ' The folder path makes copies in different folders count as separate applications.
            lc_mutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, lc_mutexNm)
            ' A zero timeout tests for ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                lc_mutexGet = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Return
            End If
            lc_mutexGet = True

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)


            'PRGID設定
            gstrPgID = C_PG_ID

            '初期処理
            If FK01_Initialize(True, lc_ErrMsg) <> 0 Then
                ' コマンドラインパラメータ：[1]起動PCNAME [2]起動モード [3]ユーザーID [4]パスワード
                Exit Try
            End If

            '起動ログの出力
            FK01_WriteOpeLog("起動", "")

            Dim lc_args() As String = Environment.GetCommandLineArgs()
            ' Index 0 is the executable path and indexes 1 to 4 hold the startup parameters listed
            ' above. Index 5 is therefore the mode and index 6 the optional copy_on flag, and both
            ' are compared without regard to case.
            If lc_args.Length > 5 Then
                If lc_args(5).ToLower = "batch" Then
                    If lc_args.Length > 6 AndAlso lc_args(6).ToLower = "copy_on" Then
                        BatchBackup(True)
                    Else
                        BatchBackup(False)
                    End If
                Else
                    lc_ErrMsg = "５番目の引数を指定する場合は「batch」を指定してください"
                    Exit Try
                End If
            Else
                Dim Frm_0000 As New DatabaseBackupForm
                ' If construction leaves the form's result as Abort, the form is disposed without
                ' being shown.
                If Frm_0000.DialogResult = Windows.Forms.DialogResult.Abort Then
                    Frm_0000.Dispose()
                Else
                    Application.Run(Frm_0000)
                End If
            End If
            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim lc_st As StackFrame = New StackTrace().GetFrame(0)
            lc_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        lc_st.GetMethod.ToString
        Finally
            If lc_ErrMsg <> "" Then
                MessageBox.Show(lc_ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' ReleaseMutex throws when the caller does not own the mutex, which is why this flag
            ' is checked.
            If lc_mutexGet Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
