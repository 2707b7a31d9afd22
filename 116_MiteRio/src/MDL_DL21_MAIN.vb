' Starts the order-slip program as a single instance: it takes a named mutex, prepares the UI,
' runs the shared initialisation, then shows OrderSheetForm until it closes, and finally runs the
' shared shutdown. Any exception becomes a message that the Finally block shows. The mutex is
' released only when this process acquired it.
Option Strict On
Option Explicit On

Imports System.Threading

Module MDL_DL21_Main

    Public Const C_MSGBOX_TITLE As String = "注文書"

    Public Const C_PG_ID As String = "DL21"

    '帳票ID定数
    Public Const C_DOCUMENT_TITLE_CHUMON As String = "注文書"
    Public Const C_DOCUMENT_TITLE_IRAI As String = "見積依頼書"

    Private m_mutex As Mutex

    '伝票データテーブル
    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    '明細データテーブル
    Public m_dtMeisai As DataTable

    '抽出条件情報
    Public m_Joken As OrderSlipReport.Joken = Nothing

    '処理中画面
    Public m_frmSyori As FRM_COM09_001 = Nothing

    'INI-キー
    Public m_iniKeyPrinterNm() As String = {
        "ZenkaiPrinterName_Irai",
        "ZenkaiPrinterName_Chumon"}

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    Public Sub Main()

        'ローカル変数定義
        Dim rStrMsg As String = ""
        Dim rStrAppName As String   'アセンブリ名
        Dim rBlnMutex As Boolean = False

        Try
            'すでに起動しているかチェック'
            rBlnMutex = False
            ' Backslashes are stripped because a Windows mutex name treats a backslash as a
            ' namespace prefix, so "C:\Tools" & "Prog" & ".exe" becomes "C:ToolsProg.exe".
            rStrAppName = Replace(My.Application.Info.DirectoryPath _
                                  & My.Application.Info.AssemblyName _
                                  & ".exe", "\", "")

            'ミューテックスオブジェクトを作成
            m_mutex = New Mutex(False, rStrAppName)
            ' A zero timeout tests ownership without blocking, and the owning thread must release
            ' it, which the Finally block does.
            If m_mutex.WaitOne(0, False) = False Then
                'ミューテックスを取得できなかった場合、すでに起動していると判断する
                rBlnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません" _
                                , C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK _
                                , MessageBoxIcon.Warning)
                ' This Return still runs Finally, but rBlnMutex is False, so no release is
                ' attempted on a mutex this process does not own.
                Application.Exit()
                Return
            Else
                rBlnMutex = True
            End If

            'デフォルトフォント設定
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '基本クラスにPG_IDを設定
            gstrPgID = C_PG_ID

            '初期処理
            If FK01_Initialize(True, rStrMsg) <> 0 Then Return

            '操作ログファイルに書き込み
            FK01_WriteOpeLog("起動", "")

            ' The Using block disposes the form after Application.Run returns and before
            ' FK01_Finalize runs.
            Using frmDL21_001 As New OrderSheetForm()

                'Dispose前にアプリケーション強制終了の場合はスキップ
                If frmDL21_001.DialogResult <> DialogResult.Abort Then
                    'アプリケーションにフォームを登録
                    Application.Run(frmDL21_001)
                End If
            End Using

            '終了処理
            FK01_Finalize()
            Return

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main and not the
            ' method that threw.
            Dim sf As StackFrame = st.GetFrame(0)
            rStrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString()
            Return

        Finally
            '共通エラーメッセージ表示
            If rStrMsg <> "" Then
                MessageBox.Show(rStrMsg _
                                , C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK _
                                , MessageBoxIcon.Warning)
            End If
            If rBlnMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
