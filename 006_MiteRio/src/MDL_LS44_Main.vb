''' <summary>
''' Entry point for the import-expense list program. It keeps a second copy from running by taking a
''' named mutex, initialises the FK01 environment, writes a start log entry and runs the list form.
''' It then finalises FK01. The public m_Joken here holds the search conditions that
''' ExpenseListImport reads when it builds its query. Any error message is shown once in the Finally
''' block, and the mutex is released there only when this instance acquired it.
''' </summary>
Module MDL_LS44_Main
    '定数
    Public Const C_MSGBOX_TITLE As String = "輸入経費リスト"
    Public Const C_PG_ID As String = "LS44"        'プログラムID
    'Ｍｕｔｅｘ用
    Private m_mutex As System.Threading.Mutex
    '変数宣言
    Public m_Joken As ExpenseListImport.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"
    '************************************************************************************
    '　関数名：Main
    '　機能説明：処理の制御を行う
    '　備　考：
    '************************************************************************************
    <STAThread>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim wk_PrgId As String
        Dim blnMutex As Boolean = False
        Try
            blnMutex = False
            ' Backslashes are removed because a mutex name may not contain them except in a
            ' Global\ or Local\ prefix. Keying the name on the full path allows only one instance
            ' per executable location.
            wk_PrgId = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, wk_PrgId)
            ' A zero timeout makes the check immediate: a second copy gets the message and exits
            ' instead of waiting.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show(
                "このアプリケーションを複数起動することはできません",
                C_MSGBOX_TITLE,
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            Else
                blnMutex = True
            End If
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            'プログラムIDをセット
            FK01.gstrPgID = C_PG_ID
            '初期処理
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try
            '起動ログ書込み
            FK01.FK01_WriteOpeLog("起動", "")
            'メニュー画面
            Using frm_Menu As New ForeignExpenseListForm
                ' The form is run only if its DialogResult is not already Abort once it has been
                ' constructed.
                If frm_Menu.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm_Menu)
                End If
            End Using
            '終了処理
            FK01.FK01_Finalize()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws when the caller does not own the mutex, so it is called only
            ' after WaitOne succeeded.
            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
