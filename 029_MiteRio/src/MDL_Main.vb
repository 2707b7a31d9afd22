' Starts the program so that only one copy runs per executable path. It initializes FK01, shows
' the main form and then finalizes. A named mutex built from the executable's folder and assembly
' name guards the run, and Finally releases it only if it was taken. Any error message collected
' during startup is shown in a message box.
Imports System.Threading

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "弥生仕訳作成"
    Public Const C_PG_ID As String = "F21"
    Private m_mutex As Mutex

    ''' <summary>
    ''' The processing time's closing header field is read from g_sComment by the export module.
    ''' </summary>
    Public g_nTekiyou As genmTekiyou
    Public g_sDenBnrNm As String = ""
    Public g_sComment As String = ""

    Public Sub Main()
        Dim sErrMsg As String = ""
        Dim MutexName As String
        Dim bMutexState As Boolean = False

        Try
            '===============================================================================
            '多重起動チェック
            '-------------------------------------------------------------------------------
            ' Mutexの所有権を取得できた場合はアプリケーションは起動しておらず、
            ' 取得できない場合はアプリケーションは起動していると判断する
            bMutexState = False

            ' The folder and assembly name make the name unique per install location. Backslashes
            ' are removed because the mutex API reserves them for namespace prefixes.
            MutexName = My.Application.Info.DirectoryPath() & My.Application.Info.AssemblyName & ".exe"
            MutexName = Replace(MutexName, "\", "")

            ' The mutex is created without being owned, and WaitOne with a zero timeout below
            ' tests ownership without blocking.
            m_mutex = New Mutex(False, MutexName)

            '-------------------------------------------------------------------------------
            ' Mutexの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                '---------------------------------------------------------------------------
                '他に、起動しているアプリケーションがある場合に実行されます。
                bMutexState = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' This copy exits without taking ownership, so Finally skips the release.
                Application.Exit()
                Exit Sub
            End If

            bMutexState = True
            '===============================================================================

            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            '既定のフォントで描画されるようにする
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID


            ' On failure this skips FK01_Finalize. sErrMsg, filled by FK01, is shown in Finally.
            If FK01.FK01_Initialize(True, sErrMsg) <> 0 Then
                GoTo EndProc
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            Dim fMain As New FRM_F21_001
            ' The form can set Abort while it is being constructed to cancel startup. It is then
            ' disposed without Application.Run being called.
            If fMain.DialogResult = DialogResult.Abort Then
                fMain.Dispose()
            Else
                System.Windows.Forms.Application.Run(fMain)
            End If


            FK01.FK01_Finalize()
EndProc:

        Catch ex As Exception
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only the owning thread may release a mutex, and ReleaseMutex throws otherwise, so
            ' the release depends on this flag.
            If bMutexState = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

End Module
