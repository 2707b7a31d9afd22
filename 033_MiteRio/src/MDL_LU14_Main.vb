' Starts the billing trend report program. It lets only one instance run through a named mutex,
' initializes the shared FK01 module, shows BillingTrendForm and finalizes FK01 on the way out.
' m_Joken holds the criteria that the query builders read.
Option Explicit On

Imports VBReport
Imports VBReport.Enums

Module MDL_LU14_Main

    '****************************************
    ' Const定義
    '****************************************
    Public Const C_MSGBOX_TITLE As String = "請求推移表"
    Public Const C_PG_ID As String = "LU14"
    Public Const C_URIINP_PGID As String = "D11"
    Public Const C_URIINP_EXENAME As String = "FkHb_D11.exe"


    '****************************************
    ' 変数定義
    '****************************************
    '条件
    Public m_Joken As New BillingTrendQueries.Joken
    ' 多重起動制御用
    Private m_mutex As System.Threading.Mutex
    '処理中ダイアログ
    Public m_frmSyori As FRM_COM09_001 = Nothing
    ' ユーザーのセットアップファイルにプリンタ項目名定義
    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"


    '****************************************
    ' メイン処理
    '****************************************
    Sub Main()
        Dim fstrMsg As String = ""          'エラーメッセージ受け取り用
        Dim fstrMutexName As String         ' 多重起動制御用ミューテックス名
        Dim fblnMutex As Boolean = False    ' ミューテックス取得成否

        Try
            fblnMutex = False
            '---------------------------------------------------------------
            ' 多重起動チェック
            '---------------------------------------------------------------
            '実行ファイルのフルパスをミューテックス名とする
            fstrMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            'ミューテックスオブジェクトの生成
            m_mutex = New System.Threading.Mutex(False, fstrMutexName)

            ' The mutex name is the executable's full path with backslashes removed, so every
            ' launch from the same path maps to the same mutex. WaitOne(0) tries to take it
            ' without waiting, and False means another instance owns it; Exit Try then jumps to
            ' Finally, where fblnMutex is still False, so no release is attempted.
            If m_mutex.WaitOne(0, False) = False Then
                '多重起動してたらエラーメッセージをだして処理しない
                fblnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            fblnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'PG_IDセット
            FK01.gstrPgID = C_PG_ID

            ' 共通モジュールの初期処理
            If FK01.FK01_Initialize(True, fstrMsg) <> 0 Then
                ' Exiting here still runs Finally, which shows any message placed in fstrMsg and
                ' releases the mutex, but FK01_Finalize is not called.
                Exit Sub
            End If

            '操作記録出力
            FK01.FK01_WriteOpeLog("起動", "")

            ' メイン画面オープン
            Using frm As New BillingTrendForm
                ' A form whose DialogResult is already Abort after construction is never shown;
                ' Using disposes it in either case.
                If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            '共通モジュールの終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim m As New System.Diagnostics.StackTrace
            Dim f As System.Diagnostics.StackFrame = m.GetFrame(0)
            fstrMsg = ex.Message & vbCrLf & vbCrLf & f.GetMethod.ToString
        Finally
            If fstrMsg <> "" Then
                MessageBox.Show(fstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The release happens only when this instance acquired the mutex, since releasing an
            ' unowned mutex throws.
            If fblnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
