' Starts the LU61 program: Main claims a named mutex so that only one copy of this executable runs
' at a time, then initialises FK01. It then runs a FiscalPeriodForm as the main window and
' finalises FK01 afterwards. Any error message gathered along the way is shown by the Finally
' block under the shared title, and the mutex is released only if this run acquired it.
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports System.Threading
Module MDL_LU61_Main
    '   共通変数宣言

    '2023.07.11 v11更新対応　追加　ここから-----------------------------------------------------------------------------------
    'メッセージボックスのタイトル
    Public Const C_MSGBOX_TITLE As String = "概況書"
    Public Const C_PG_ID As String = "LU61"
    '変数
    Public m_Joken As BudgetQueries.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '2023.07.11 v11更新対応　追加　ここまで-----------------------------------------------------------------------------------

    Private m_mutex As Mutex    ''//追加　2023.01.31　二重起動できないようにするため


    Private Enum SortKey As Integer
        Kin = 0
        Arari = 1
    End Enum

    <STAThread()>
    Public Sub Main()

        Dim pstrErrMsg As String = ""

        Dim bInit As Boolean = False
        Dim strAppName As String    ''//追加　2023.01.31　二重起動できないようにするため


        Try

            bInit = False

            ''//追加　2023.01.31　ここから------------------------------------------------------------------------------------------------------
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the executable's full path with every backslash removed, so copies in
            ' different folders do not block each other; for example, folder C:\Tools and assembly
            ' LU61 give C:ToolsLU61.exe.
            m_mutex = New Mutex(False, strAppName)

            ' WaitOne(0) tests without waiting, so False means another instance already holds the
            ' mutex.
            If (m_mutex.WaitOne(0, False) = False) Then

                bInit = False

                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Return

            End If

            ' bInit turns True only once ownership is gained, so Finally never releases a mutex
            ' this process does not own.
            bInit = True

            ''//追加　2023.01.31　ここまで------------------------------------------------------------------------------------------------------

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID

            If FK01.FK01_Initialize(True, pstrErrMsg) Then
                ' Returning here skips FK01_Finalize, but Finally still runs.
                Return
            End If

            Using frmMain As New FiscalPeriodForm
                ' A DialogResult of Abort already set while the form was being constructed skips
                ' Application.Run.
                If frmMain.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmMain)
                End If
            End Using
            FK01.FK01_Finalize()

        Catch ex As Exception
            '予想外のエラー処理
            pstrErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString

        Finally
            '処理終了メッセージを表示する

            If pstrErrMsg <> "" Then
                MessageBox.Show(pstrErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bInit = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
