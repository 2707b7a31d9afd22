''' <summary>
''' Runs the single-instance startup for the program and holds its module-wide state. Main takes a
''' named mutex, initialises the shared environment, logs startup, shows the form, then finalises.
''' The mutex is released in Finally only if it was acquired. The module also holds the screen
''' operation instance, four permission flags and two value lists.
''' </summary>
Module MDL_M23_Main

    Public Const C_MSGBOX_TITLE As String = "回収・支払方法登録"
    Public Const C_PG_ID As String = "M23"

    '二重起動防止用Mutexオブジェクト
    Private m_mutex As System.Threading.Mutex

    <STAThread()>
    Public Sub Main()
        Dim strErr As String
        Dim blnMutexFlg As Boolean
        Dim strMutexKey As String

        strErr = ""

        Try
            blnMutexFlg = False

            ' Backslashes are stripped because a backslash in a mutex name marks a namespace
            ' prefix; a directory of C:\App with assembly M23 gives "C:AppM23.exe".
            strMutexKey = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexKey)
            ' A zero timeout tests without waiting; False means another process holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                blnMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                blnMutexFlg = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            ' On a nonzero result, Finally still runs: it shows strErr if filled and releases the
            ' mutex.
            If FK01_Initialize(True, strErr) <> 0 Then
                Exit Sub
            End If

            '起動ログを記録
            FK01_WriteOpeLog("起動", "")

            Dim addForm As CollectionMethodForm = New CollectionMethodForm()

            ' A DialogResult of Abort set during construction means the form is disposed without
            ' being run.
            If addForm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                Application.Run(addForm)
            Else
                addForm.Dispose()
            End If

            FK01_Finalize()

        Catch myEx As System.Exception
            ' Frame 0 of a fresh trace is Main itself, so the message names Main, not the method
            ' that threw.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = myEx.Message & vbNewLine & vbNewLine & st.GetMethod().ToString()
        Finally
            '重複起動防止用Mutexオブジェクト解放
            If strErr <> "" Then MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' ReleaseMutex throws if the calling thread does not own the mutex.
            If blnMutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 画面操作クラス
    ''' </summary>
    Public m_clsKaisyu As CLS_M23_Kaisyu

    ''' <summary>
    ''' 権限無し:False 権限有り:True
    ''' </summary>
    Public m_kengenHyj As Boolean
    ''' <summary>
    ''' 権限無し:False 権限有り:True
    ''' </summary>
    Public m_kengenAdd As Boolean
    ''' <summary>
    ''' 権限無し:False 権限有り:True
    ''' </summary>
    Public m_kengenEdt As Boolean
    ''' <summary>
    ''' 権限無し:False 権限有り:True
    ''' </summary>
    Public m_kengenDel As Boolean

    ''' <summary>
    ''' 回収手数料負担リスト
    ''' </summary>
    Public m_listKaisyuSyuFl As New List(Of MstDef.gtypValList)
    ''' <summary>
    ''' 振込手数料負担リスト
    ''' </summary>
    Public m_listHaibunHouFl As New List(Of MstDef.gtypValList)


End Module
