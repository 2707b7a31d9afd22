' Starts the operation-log program and keeps it to one running copy by holding a named mutex. It
' then sets the program ID, runs FK01_Initialize, logs a start entry, shows OperationLogForm until
' it closes and runs FK01_Finalize. The Finally block shows any message, and it releases the mutex
' only when this copy acquired it. The public fields are shared with OperationLogData, which reads
' m_Joken and stores its result table in m_dtOpeLog.
Option Strict On
Option Explicit On


Imports System.Threading

Module MDL_C16_Main

#Region "定数定義(MsgBoxタイトル)"
    Public Const C_MSGBOX_TITLE As String = "操作ログ"
    Public Const C_PG_ID As String = "C16"
#End Region

    Private m_mutex As Mutex
#Region "共通変数"
    Public m_dtOpeLog As DataTable          '伝票データテーブル
    Public m_dtPrintOn As DataTable         '印刷対象テーブル
    Public m_dtMeisai As DataTable          '仕訳データテーブル
    Public m_Joken As OperationLogData.Joken    '検索条件
#End Region

#Region "メインプログラム"
    Sub Main()
        Dim msgStr As String = ""
        Dim modName As String
        Dim mutexOK As Boolean = False

        Try
            mutexOK = False

            '二重起動チェック
            modName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the exe folder plus the assembly name with every backslash removed,
            ' because a backslash in a mutex name is reserved for prefixes such as Global\. Copies
            ' in different folders therefore get different names.
            m_mutex = New Mutex(False, modName)
            ' WaitOne(0) only tests ownership and does not wait. The Finally block still runs
            ' after Exit Sub, and mutexOK False there skips ReleaseMutex, which throws for a mutex
            ' this thread does not own.
            If m_mutex.WaitOne(0, False) = False Then
                mutexOK = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If
            mutexOK = True

            'ビジュアルスタイルを有効にする
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'グローバル変数の初期化
            gstrPgID = C_PG_ID

            'システム初期処理
            If FK01_Initialize(True, msgStr) <> 0 Then
                ' This skips FK01_Finalize, but Finally still shows msgStr when it is not empty.
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            Using f_MainForm As OperationLogForm = New OperationLogForm()

                ' If DialogResult is already Abort once the form is built, Application.Run is
                ' skipped.
                If f_MainForm.DialogResult <> DialogResult.Abort Then
                    Call System.Windows.Forms.Application.Run(f_MainForm)
                End If
            End Using
            'システム終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim f_st As New StackTrace(0)

            msgStr = ex.Message & vbCrLf & vbCrLf & f_st.GetFrame(0).GetMethod.ToString
        Finally
            If msgStr <> "" Then
                MessageBox.Show(msgStr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If mutexOK = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
#End Region

#Region "共通関数"
    '印刷フォームオブジェクト
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '前回使用したプリンタ
    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"       'プリンタ名

#End Region


End Module
