''' <summary>
'''****************************************************
'''　機能        ：　仕入先履歴照会 Main
'''****************************************************
''' </summary>
Module MDL_MR42_Main

    Public Const C_MSGBOX_TITLE As String = "仕入先履歴照会"        ' ｴﾗｰメッセージBOXﾀｲﾄﾙ
    Public Const C_PG_ID As String = "MR42"

    ''' <summary>
    ''' Held at module level and released in Finally only when this process obtained ownership.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex           ''ミューテックス
    ''' <summary>
    ''' 仕入先履歴照会 Main処理
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim mutexName As String
        Dim fExecute As Boolean = False             'アプリが起動可能な場合、Trueを返す
        Try
            fExecute = False
            ' Backslashes are stripped from the exe path to form the mutex name, so copies in
            ' different folders get different names; for example C:\Tools and X give C:ToolsX.exe.
            mutexName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            ''ミューテックスオブジェクトの作成
            m_mutex = New System.Threading.Mutex(False, mutexName)
            ''ミューテックスの所有権を要求する
            If Not m_mutex.WaitOne(0, False) Then
                ''すでに起動していると判断する
                fExecute = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so Main falls through to Finally and does not
                ' release the mutex, because fExecute is False.
                Application.Exit()
            Else
                fExecute = True
                Application.EnableVisualStyles()                'VisualStyleを有効にする
                Application.SetCompatibleTextRenderingDefault(False)

                'ｸﾞﾛｰﾊﾞﾙ変数
                gstrPgID = C_PG_ID
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    ' Return skips FK01_Finalize, but Finally still shows any message and releases
                    ' the mutex.
                    Return
                End If
                Call FK01_WriteOpeLog("起動", "")

                'メニュー画面起動 
                Dim frm As New SupplierHistoryForm()             ' メニューフォーム生成
                ' Only the constructor can have set DialogResult here; Abort means the form is
                ' disposed without being shown.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                Else
                    frm.Dispose()
                End If

                'ｸﾞﾛｰﾊﾞﾙ変数
                FK01_Finalize()

            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the frame where the exception was
            ' thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
            C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws if this thread does not own the mutex, hence the guard.
            If fExecute = True Then
                '開始された排他制御を解放する
                m_mutex.ReleaseMutex()
            End If
        End Try

        End Sub
End Module
