' Runs the inquiry program as a single instance: a named mutex built from the executable path
' blocks a second launch, then initialization, a start log entry, the main form and finalization
' run in order. Any exception message is kept in strTitle, shown in Finally, and the mutex is
' released only if this process acquired it.
Imports System
Imports System.Threading

Module MDL_Main
    'MutexオブジェクトでVB.Netで実行を1つに制限
    Private m_mutex As Mutex
    Public Const C_MSGBOX_TITLE As String = "入出庫更新履歴照会"
    '該当PGのID
    Public Const C_PG_ID As String = "DR41"

    ''' <summary>
    ''' アプリケーションのメイン エントリ ポイントです。
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim strTitle As String = ""
        Dim retStr As String
        Dim blnFlag As Boolean = False
        Try
            blnFlag = False

            'Mutexオブジェクトを作成する
            retStr = Replace(Application.ExecutablePath, "\", "")
            ' Backslashes are removed because a mutex name may not contain them except after a
            ' Global or Local prefix.
            m_mutex = New Mutex(False, retStr)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '獲得できなかった場合は、すでに起動していると判断する
                blnFlag = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '終了する
                Application.Exit()
                ' Finally still runs, but blnFlag is False, so the unowned mutex is not released.
                Exit Sub
            Else
                blnFlag = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '初期処理
            FK01.gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath), "FkHb_", "")   'DR41 from the menu, D41S as the slips start it (FkHb_D41S.exe)
            If (FK01.FK01_Initialize(True, strTitle) <> 0) Then
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("起動", "")

            '画面の表示
            Dim frmMain As New FRM_DR41_001
            ' A form whose construction set Abort is disposed without being shown.
            If (frmMain.DialogResult = DialogResult.Abort) Then
                frmMain.Dispose()
            Else
                Application.Run(frmMain)
            End If

            '終了処理
            Call FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new stack trace is Main itself.
            strTitle = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strTitle <> "" Then
                MessageBox.Show(strTitle, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnFlag = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
