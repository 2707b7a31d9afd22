' Entry point: allows one running instance per executable path, sets up shared settings through
' FK01_Initialize, runs FRM_LS02_001 as the main form, then finalizes. Any error text is shown in
' a message box. m_Joken holds the selection conditions that MDL_LS02_001 reads when it builds its
' query.
Option Strict On
Option Explicit On
Module MDL_LS02_Main

#Region "定数宣言"
    Public Const C_MSGBOX_TITLE As String = "輸入経費リスト"
    Public Const C_PG_ID As String = "LS02"
#End Region

#Region "変数定義（選択条件）"
    Public m_Joken As MDL_LS02_001.Joken
#End Region

    Private m_mutex As System.Threading.Mutex
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '-------------------------------------------------------------------------------
    '   Main処理
    '
    '   <システム名>     FK  会計事務処理システム
    '-------------------------------------------------------------------------------
    Public Sub Main()
        Dim strMsg As String = ""
        Dim strAppPath As String
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False
            ' The backslashes are removed because a backslash in a mutex name marks a namespace
            ' prefix. What is left still depends on the folder and the assembly name.
            strAppPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppPath)
            ' A timeout of 0 returns at once; False means another process already holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                '終了
                Application.Exit()
                Exit Try
            End If
            blnMutex = True

            'OSのビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            '文字列が折り返された時、行頭禁則文字が付加される文字数を0にする
            Application.SetCompatibleTextRenderingDefault(False)

            '開始
            gstrPgID = C_PG_ID

            '基本定数・関数変数の初期処理                
            If FK01_Initialize(True, strMsg) <> 0 Then
                Exit Try
            End If

            Call FK01_WriteOpeLog("起動", "")

            '-------------------------------------------------------------------------------
            '   メニューへ
            '-------------------------------------------------------------------------------
            Using frmMenu As New FRM_LS02_001
                ' If the form's DialogResult is already Abort after construction, Application.Run
                ' is skipped.
                If frmMenu.DialogResult = Windows.Forms.DialogResult.Abort Then

                Else
                    Application.Run(frmMenu)
                End If
            End Using

            '-------------------------------------------------------------------------------
            '   終了処理
            '-------------------------------------------------------------------------------
            Call FK01_Finalize()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod().ToString()
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Only a mutex that this process acquired is released, which is why blnMutex tracks
            ' ownership.
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
