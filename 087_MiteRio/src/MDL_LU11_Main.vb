Option Strict On
Option Compare Binary
Option Explicit On

Imports System
Imports System.Threading
Imports System.Diagnostics
Imports MiteRio.FK01


Module MDL_LU11_Main
    ' 定数
    Public Const C_MSGBOX_TITLE As String = "請求一覧表"
    Public Const C_PG_ID As String = "LU11"     'プログラムID
    Public Const C_URIINP_PGID As String = "D11" '売上入力画面ID
    Public Const C_URIINP_EXENAME As String = "FkHb_D11.exe" '売上入力exe名
    ' メンバー変数
    Private m_mutex As System.Threading.Mutex                           'ミューテクス

    'ユーザー情報
    Public m_Joken As MDL_LU11_001.Joken = Nothing

    '処理中画面
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"

    Sub Main()
        Dim ErrMsg As String = ""
        Dim strMutexNm As String

        Dim MutexCreate As Boolean 'ミューテクス作成有無
        Try
            MutexCreate = False
            ' Backslashes are stripped because a mutex name treats them as a namespace separator.
            ' For example, directory C:\Apps with assembly X gives the name "C:AppsX.exe".
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            ' A timeout of 0 makes WaitOne return at once. False means another running copy
            ' already owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MutexCreate = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                MutexCreate = True

                ' ビジュアル スタイルを設定
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '----------------------------------------------------------------'
                'ユーザー情報の初期化実施
                '----------------------------------------------------------------'
                FK01.gstrPgID = C_PG_ID
                If FK01_Initialize(True, ErrMsg) <> RTN_OK Then
                    ' Leaving here still runs Finally, so the mutex is released and any ErrMsg is
                    ' shown, but FK01_Finalize is skipped.
                    Exit Sub
                End If

                '操作ログ出力
                Call FK01_WriteOpeLog("起動")

                Using frmMain As New FRM_LU11_001
                    ' If the form's construction set DialogResult to Abort, the form is disposed
                    ' without ever being shown.
                    If frmMain.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

                ' 後処理
                Call FK01_Finalize()
            End If
        Catch ex As Exception
            Dim stMethod As New StackTrace()
            ' GetFrame(0) of a new StackTrace names Main itself, not the method that threw.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stMethod.GetFrame(0).GetMethod.ToString
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If MutexCreate = True Then
                ' ReleaseMutex is called only when WaitOne succeeded, because releasing a mutex
                ' this thread does not own throws.
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
