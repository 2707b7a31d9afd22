' Starts the license registration program: it refuses a second running copy, sets up common
' directories, and opens the main database connection from MainDB.udl. It then shows LicenseForm
' and reports any error in one message box before releasing the single-instance lock.
Option Strict Off
Option Explicit On

Imports System.Threading

Module MDL_C02_Main
    '**********************************************************
    ' 処理概要：アプリケーションのメイン関数
    '　画面表示するFormオブジェクトの指定および生成
    ' 全体で使用する定数定義
    '**********************************************************
    Public Const C_MSGBOX_TITLE As String = "ライセンス登録"
    Public Const ProgramId As String = "C02"

    Private m_mutex As Mutex

    Sub Main()

        Dim ErrMsg As String = ""
        Dim fileFullPath As String 'フルパスになっているexeのフルパス
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False
            ' The mutex name is the directory path, assembly name and .exe joined with every
            ' backslash removed; for example C:\Tools and Lic give C:ToolsLic.exe.
            fileFullPath = Replace(My.Application.Info.DirectoryPath &
                           My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, fileFullPath)

            ' A zero timeout makes the check return at once; blnMutex stays False, so Finally does
            ' not release a mutex this process never acquired.
            If Not m_mutex.WaitOne(0, False) Then
                blnMutex = False
                MessageBox.Show(
               "このアプリケーションを複数起動することはできません",
       C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            blnMutex = True

            'スタイルの設定
            Application.EnableVisualStyles()
            'コントロールの既定の描画先をGDI+に設定
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = ProgramId

            '環境設定情報共通設定を行う
            If FK01_SetCommonDir(ErrMsg) <> 0 Then
                Exit Try
            End If

            ' The same file feeds the connection string below and the terminal-table calls in
            ' LicenseService.
            m_fkUdlPath = gstrRegDirNm & "\MainDB.udl"

            If System.IO.File.Exists(m_fkUdlPath) = False Then
                ErrMsg = "先にふくろうのメインメニューを起動して１つ目のライセンスの入力をしてください"
                Exit Try
            End If

            'グローバル変数の設定 
            gcnnMain = New Com01()
            If gcnnMain.SetConnectionString("", gstrRegDirNm & "\MainDB.udl") < 0 Then
                ErrMsg = gcnnMain.ErrorMessage
                Exit Try
            End If

            gcnnMain.m_logDir = gstrMyLogDirNm

            Using frmMain As New LicenseForm()
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being run.
                If frmMain.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frmMain)
                End If
            End Using

            FK01_Finalize()

        Catch ex As Exception
            Dim sf = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            ' ErrMsg gathers both reported failures and exception text, so this one message box
            ' covers every error path.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

End Module
