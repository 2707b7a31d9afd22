' Starts the balance registration program and keeps only one copy running from the same folder.
' Main holds a named mutex, sets up Windows Forms, sets the program ID, runs shared
' initialisation, logs the start, and runs FRM_M63_001 unless its DialogResult is already Abort.
' Any collected error message is shown in the Finally block. m_frmSyori and m_clsToksk are shared
' with the update code in MDL_M63_001.
Option Strict Off
Option Explicit On

Imports System.Threading

Module MDL_M63_Main

#Region "メンバー定数"

    Public Const C_MSGBOX_TITLE As String = "請求先残高登録"
    Public Const C_PG_ID As String = "M63"      'アプリケーションID

#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' FncKousinZan reads this; while it is Nothing, updates run with no progress display and no
    ''' cancel check.
    ''' </summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Private m_mutex As Mutex
    Public m_clsToksk As CLS_M32_Toksk

#End Region

    <STAThread()>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim strCmdLine As String
        Dim blnMutex As Boolean = False

        Try

            'アプリケーションの二重起動を禁止にする
            blnMutex = False
            ' The name comes from the exe's full path with backslashes removed, because mutex
            ' names reserve them for namespace prefixes; copies started from different folders get
            ' different names.
            strCmdLine = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strCmdLine)
            ' WaitOne(0) tests ownership without waiting; False means another instance holds the
            ' mutex.
            If Not m_mutex.WaitOne(0, False) Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If
            blnMutex = True

            'Windows XPスタイルを有効にする
            System.Windows.Forms.Application.EnableVisualStyles()
            'テキスト描画を、GDI+に比べて視覚上の互換性が高いGDIを使用して描画するようにする
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'このPGのIDを設定
            gstrPgID = C_PG_ID

            '初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '操作ログ書き込み
            FK01_WriteOpeLog("起動", "")

            'メインフォームの表示
            Dim frmMain As New FRM_M63_001
            ' A form that sets Abort while it is being built is disposed without being shown.
            If frmMain.DialogResult <> DialogResult.Abort Then
                System.Windows.Forms.Application.Run(frmMain)
            Else
                frmMain.Dispose()
            End If

            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString

        Finally
            If strErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'Mutexの開放
            If blnMutex Then
                ' Released only when this instance took ownership, since releasing an unowned
                ' mutex throws.
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
