' Starts the data deletion program as a single instance, using a named mutex to refuse a second
' launch. It then sets the program ID, runs common initialization, logs the start and shows the
' main form through Application.Run, with common finalization after the form closes. Exceptions
' become a message that Finally displays, and Finally releases the mutex only if this run owns it.
Option Strict Off
Option Explicit On

Module MDL_Main
    'MessageBoxの表示のタイトル
    Public Const C_MSGBOX_TITLE As String = "データ削除処理"

    'プログラムＩＤ
    Public Const C_PG_ID As String = "C30"

    Public Const C_DENPYO_NM_MIT As String = "見積"
    Public Const C_DENPYO_NM_JYU As String = "受注"
    Public Const C_DENPYO_NM_URI As String = "売上"
    Public Const C_DENPYO_NM_NYK As String = "入金"
    Public Const C_DENPYO_NM_HTU As String = "発注"
    Public Const C_DENPYO_NM_SIR As String = "仕入"
    Public Const C_DENPYO_NM_SHA As String = "支払"
    Public Const C_DENPYO_NM_NSK As String = "入出庫"
    Public Const C_DENPYO_NM_PRD As String = "生産"

    '二重起動チェック用Mutex
    Private m_mutex As System.Threading.Mutex

    '削除処理中画面
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_sTextFolderPath As String = ""

    Public m_DelSetlYmd As String
    Public m_DelSetlYmdWeek As String



    Public Sub Main()

        Dim sAppName As String = ""
        Dim sMutexName As String
        Dim bHasHandle As Boolean = False

        Try
            'プロダクトIDすでに起動しているかを調べる
            bHasHandle = False
            ' The backslashes are removed because a backslash in a mutex name is reserved for a
            ' namespace prefix. Including the folder path gives copies in different folders
            ' different names.
            sMutexName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            '初期の所有権を要求する
            m_mutex = New System.Threading.Mutex(False, sMutexName)
            '== 既に起動している場合の処理
            If m_mutex.WaitOne(0, False) = False Then
                ' WaitOne with a zero timeout returns at once. False means another process holds
                ' the mutex, so bHasHandle stays False and Finally skips the release.
                bHasHandle = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません",
                                                     C_MSGBOX_TITLE,
                                                     System.Windows.Forms.MessageBoxButtons.OK,
                                                     System.Windows.Forms.MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If
            '== ここから初回起動時の処理
            bHasHandle = True

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'プログラムIDの設定
            gstrPgID = C_PG_ID

            '初期処理を行う
            If FK01_Initialize(True, sAppName) <> 0 Then
                ' Exit Sub still passes through Finally, which releases the owned mutex.
                Exit Sub
            End If

            '操作ログ書き込み
            Call FK01_WriteOpeLog("起動", "")

            'オープンフォームを起動
            Dim frm As New DataDeletionForm
            ' If DialogResult is already Abort after construction, the form is disposed instead of
            ' run.
            If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                System.Windows.Forms.Application.Run(frm)
            Else
                Call frm.Dispose()
            End If

            '終了処理を行う
            Call FK01_Finalize()

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame
            ' Frame 0 of a trace built here is Main itself, not the method that threw.
            sf = st.GetFrame(0)

            sAppName = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString


        Finally
            If sAppName <> "" Then
                System.Windows.Forms.MessageBox.Show(sAppName,
                                                     C_MSGBOX_TITLE,
                                                     System.Windows.Forms.MessageBoxButtons.OK,
                                                     System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            If bHasHandle Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
