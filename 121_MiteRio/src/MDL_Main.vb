' Runs the monthly processing program as a single instance, using a named mutex that is tried once
' without waiting, then initializes the shared FK01 environment, runs the main form and finalizes.
' The public fields hold state other code can share, such as the period range, lists of data
' numbers to update and a product master DataSet. Any error text is gathered in one message shown
' in the Finally block, and the mutex is released only when this process acquired it.
Option Explicit On
Option Strict On

Public Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "月次処理"

    Public Const C_PG_ID As String = "F10"

    Public Const C_NOTICE_RECALC_GENKA As String = "【原価の再計算】"
    Public Const C_NOTICE_RECALC_SOUHEIKIN As String = "【総平均単価の算出】"

    Public Enum UpType As Integer
        KousyuTnk = 1
        HinM_UriTnk = 2
        LotTnk = 3
        HinM_SirTnk = 4
    End Enum

    Private m_mutex As System.Threading.Mutex

    Public m_CalcGenkaTaisyo As FKDef.genmKouseiFl

    Public m_UpdNskDataNo As List(Of Integer)

    Public m_UpdUriDataNo As List(Of Integer)

    Public m_UpdPrdDataNo As List(Of Integer)

    Public g_strKikanFrom As String = ""

    Public g_strKikanTo As String = ""


    Public g_sYM As String = ""

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_CalcGenkaSoukoAVG_Only As Boolean = False

    Public m_PrdMstDs As DataSet = New DataSet

    <STAThread>
    Sub Main()
        Dim wErrMsg As String = ""

        Dim wExeFileName As String
        Dim wRet As Boolean = False 'mutex実行確認用

        Try

            'mutexのチェック
            wRet = False
            ' Backslashes are removed because they are reserved in kernel object names, so a path
            ' of "C:\Tools" with assembly "Prog" gives the name "C:ToolsProg.exe".
            wExeFileName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, wExeFileName)

            'タイムアウト値（ミリ秒単位）を0に設定しているため、
            'ロックを獲得できなかった場合は直ちに戻る
            If m_mutex.WaitOne(0, False) = False Then
                '既に起動していると判断 

                wRet = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()

            Else
                'まだ起動していないと判断 

                'ロックを獲得し、ここにきた時点で２つ目が起動されていることはない
                wRet = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID


                ' A nonzero result leaves the Try, so neither the form nor FK01_Finalize runs, and
                ' any text placed in wErrMsg is shown by Finally.
                If FK01.FK01_Initialize(True, wErrMsg) <> 0 Then
                    Exit Try
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Dim objForm As FRM_F10_001 = New FRM_F10_001

                ' A form whose DialogResult is already Abort right after construction is disposed
                ' instead of being run.
                If objForm.DialogResult = Windows.Forms.DialogResult.Abort Then
                    objForm.Dispose()
                Else
                    Application.Run(objForm)
                End If

                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            ' Frame 0 of a new trace is Main itself, so the message names this method, not where
            ' the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Releasing a mutex this thread does not own throws, hence the check on wRet.
            If wRet = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


    End Module
