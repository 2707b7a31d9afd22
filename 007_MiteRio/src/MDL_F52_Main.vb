' Runs the program as a single instance: a named mutex stops a second copy, then shared
' initialization runs, the main form is shown through Application.Run, and shared finalization
' runs. Any error text from these steps is shown in a warning box in the Finally block. The mutex
' is released only if this process acquired it.
Option Explicit On

Module MDL_F52_Main

    Public Const C_MSGBOX_TITLE As String = "FB振替依頼作成"    'メッセージタイトル
    Public Const ProgramId As String = "F52"    'アプリケーションＩＤ
    ''' <summary>
    ''' Held for the whole run so the named mutex stays owned until Main releases it in its Finally
    ''' block.
    ''' </summary>
    Private m_mutex As Threading.Mutex

    Public m_Joken As TransferRequestData.Joken
    Public m_frmSyori As FRM_COM09_001       '処理中フォーム

    '----------------------------------------------------------------------------------------------
    '　機能：メインメソッド
    '----------------------------------------------------------------------------------------------
    Sub Main()
        Dim sErrMsg As String = ""
        Dim bln As Boolean = False

        Try
            bln = False
            'すでに起動していると、メッセージを表示し、終了
            Dim staAppName As String =
            Replace(My.Application.Info.DirectoryPath &
            My.Application.Info.AssemblyName &
            ".exe", "\", "")
            ' Backslashes are stripped because Windows reads a backslash in a mutex name as a
            ' namespace separator. For example, directory C:\Apps with assembly F52 gives the name
            ' C:AppsF52.exe.
            m_mutex = New Threading.Mutex(False, staAppName)

            ' A zero timeout makes this a non-blocking test. bln records ownership so the Finally
            ' block never releases a mutex this process does not hold.
            If m_mutex.WaitOne(0, False) = False Then
                bln = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'フォームをすべて破棄
                Application.Exit()

                Exit Try
            Else
                bln = True
            End If

            '初期処理----------------------------------------------------------------
            Application.EnableVisualStyles()
            'VisualStylesを適用
            Application.SetCompatibleTextRenderingDefault(False)
            ' TextRenderer を標準にする。
            gstrPgID = ProgramId

            '-------------------------------------------------------------
            '   初期処理
            '-------------------------------------------------------------
            If FK01_Initialize(True, sErrMsg) <> 0 Then
                ' A nonzero result leaves its error text in sErrMsg for the Finally block and
                ' skips FK01_Finalize.
                Exit Try
            End If

            '操作ログ書き込み
            FK01_WriteOpeLog("起動", "")

            '-------------------------------------------------------------
            '   画面起動
            '-------------------------------------------------------------
            Dim frmF52 As New DirectDebitRequestForm
            ' A form whose DialogResult is already Abort after construction is disposed without
            ' being shown.
            If frmF52.DialogResult <> Windows.Forms.DialogResult.Abort Then
                Application.Run(frmF52)
            Else
                frmF52.Dispose()
            End If

            '-------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------
            Call FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main itself, so the message ends with this method's signature.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bln = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
