''' <summary>
''' Starts the program as a single instance by taking a named mutex built from the executable's
''' folder and assembly name, then sets the program ID, initializes and logs the start before
''' running ConcurrentRunForm. Any exception message is shown in the Finally block, which also
''' releases the mutex only when it was acquired.
''' </summary>
Module MDL_C13_Main
    Public Const C_MSGBOX_TITLE As String = "同時稼動制御"

    Public Const C_PG_ID As String = "C13"      'プログラムＩＤ
    Public Const C_UNYO_PG_ID As String = "Kinou"

    Private m_mutex As System.Threading.Mutex     '多重起動チェック用Mutexオブジェクト

    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""        'エラーメッセージ
        Dim strMutexNm As String        'Mutex名称
        Dim bMutexOK As Boolean = False  'Mutex取得成否（初期値：取得失敗）

        Try
            bMutexOK = False
            'Mutex名称を設定する
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, strMutexNm)

            ' A timeout of 0 tests ownership without waiting, so a second copy fails at once
            ' instead of blocking.
            If m_mutex.WaitOne(0, False) = False Then
                'Mutex取得失敗＝多重起動している
                bMutexOK = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                Application.Exit() : Exit Sub
            Else
                'Mutex取得成功＝1重起動(初回起動)
                bMutexOK = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            ' Exiting here still runs the Finally block, which shows strMsg when it is not empty
            ' and releases the mutex.
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Using frm As New ConcurrentRunForm
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being shown.
                If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then Application.Run(frm)
            End Using

            Call FK01_Finalize()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ToString()

        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
            '起動時にMutexを取得していたら解放する
            If bMutexOK Then m_mutex.ReleaseMutex()

        End Try


    End Sub

End Module
