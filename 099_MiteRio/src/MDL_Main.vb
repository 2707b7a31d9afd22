' Starts the sales reference program. It first blocks a second instance with a named mutex built
' from the executable path. It then initializes the FK01 layer and runs SalesReferenceForm unless
' that form aborted during construction, and finally finalizes FK01. Any caught error is shown in
' a message box, and Finally releases the mutex only if it was acquired. The three g_s strings
' carry text to the memo, ShipVia and vessel dialogs.
Option Strict On

Imports FarPoint.Win
Imports FarPoint.Win.Spread

Friend Module MDL_Main

    'メッセージボックスタイトル
    Public Const C_MSGBOX_TITLE As String = "売上参照"
    'プログラムID
    Public Const C_PG_ID As String = "D11S"

    ''' <summary>
    ''' Kept in a module field so the mutex stays referenced for the whole run until Finally
    ''' releases it.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' These are read at Load by FRM_DR11_002, FRM_DR11_004 and FRM_DR11_003 respectively, so each
    ''' must be set before its dialog opens.
    ''' </summary>
    Public g_sMemo As String = ""
    Public g_sVessel As String = ""
    Public g_sShipVia As String = ""

    <STAThread()>
    Public Sub Main()

        Dim MsgID As String = ""    'エラーメッセージID
        Dim MutexName As String
        Dim IsGetMutex As Boolean = False   'ミューテックスを取得できたか？（=Falseはミューテックス未開放）

        Try
            IsGetMutex = False

            'アプリケーション名の取得と二重起動のチェック
            MutexName = Replace(Application.ExecutablePath, "\", "")
            ' With the backslashes removed, C:\App\X.exe becomes C:AppX.exe, so copies at
            ' different paths lock separately.
            m_mutex = New Threading.Mutex(False, MutexName)
            ' A zero timeout tests ownership without waiting; False means another instance holds
            ' the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                IsGetMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                IsGetMutex = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' For example, FkHb_D11S.exe yields D11S.
            FK01.gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath), "FkHb_", "")   'DR11 from the menu, D11S as the slips start it (FkHb_D11S.exe)

            'ＦＫ初期処理
            If FK01.FK01_Initialize(True, MsgID) <> 0 Then
                Exit Sub
            End If

            'log
            FK01.FK01_WriteOpeLog("起動", "")

            '履歴検索
            Dim mainForm As New SalesReferenceForm()
            ' The form can set DialogResult to Abort while being constructed to cancel startup; it
            ' is then disposed instead of run.
            If mainForm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                Application.Run(mainForm)
            Else
                mainForm.Dispose()
            End If

            'DB,Excel終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' GetFrame(0) is Main itself, so the message names Main rather than where the
            ' exception arose.
            MsgID = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ToString
        Finally
            If MsgID <> "" Then
                MessageBox.Show(MsgID, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only the owner may release the mutex; this flag skips the release on the early exit
            ' where it was never acquired.
            If IsGetMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
