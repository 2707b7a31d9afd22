' Starts the program as a single instance. A named mutex blocks a second copy, shared
' initialization runs, a start entry is logged, and CompanyEditForm runs as the main window before
' shared finalization. The module also holds state shared with the program's forms, notably
' m_usrHanb, which NewCompanyYearForm loads its fields from and writes back to on OK. Errors from
' any step are collected in strErrMsg and shown once from the Finally block, which also releases
' the mutex when this instance owns it.
Imports System.Threading

Module MDL_M02_Main

#Region "定数宣言（MDL_M02_Main）"
    '-----------------------------------------------------------------------------------------------
    '　定数宣言（MDL_M02_Main）
    '-----------------------------------------------------------------------------------------------

    '************************************************************************************************
    '　システムカスタマイズポイント　プログラム種別個別定数宣言
    '************************************************************************************************

    ' メッセージボックスタイトル
    Public Const C_MSGBOX_TITLE As String = "会社登録"
    ' プログラムID
    Public Const C_PG_ID As String = "M02"

#End Region

#Region "変数宣言（MDL_M02_Main）"
    '-----------------------------------------------------------------------------------------------
    '　変数宣言（MDL_M02_Main）
    '-----------------------------------------------------------------------------------------------

    '************************************************************************************************
    '　システムカスタマイズポイント　画面制御用変数宣言
    '************************************************************************************************
    Private m_mutex As Mutex

    '************************************************************************************************
    '　システムカスタマイズポイント　プログラム種別個別変数宣言
    '************************************************************************************************
    Public m_clsKaisya As CompanyRepository
    Public m_clsHanbNdo As CLS_C02_HanbNdo
    ''' <summary>
    ''' Shared record that NewCompanyYearForm reads and rewrites. Because it is module-level, edits
    ''' made in that dialog stay visible to the rest of the program after the dialog closes.
    ''' </summary>
    Public m_usrHanb As CLS_C02_HanbNdo.gtypHanbNdo

    ' 下位プロセス用
    Public m_frm002disp As Boolean
    Public m_kengenExec As Boolean
    Public m_kengenHyj As Boolean
#End Region

#Region "メイン"

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Public Sub Main()
        Dim intRtn As Integer
        Dim strErrMsg As String = ""
        Dim strProgramName As String
        ' Tracks whether this instance owns the mutex. ReleaseMutex on a mutex the thread does not
        ' own throws, so Finally releases it only when this is True.
        Dim isMutex As Boolean = False

        Try
            ' 多重起動チェック
            isMutex = False
            ' Backslashes are removed because a backslash in a mutex name is read as a namespace
            ' separator. The name still includes the folder, so copies run from different folders
            ' do not block each other.
            strProgramName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strProgramName)
            ' WaitOne(0) tests ownership without waiting. False means another running copy holds
            ' the mutex, so this copy warns and returns before any UI starts.
            If Not m_mutex.WaitOne(0, False) Then
                isMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            isMutex = True
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '初期処理
            intRtn = FK01_Initialize(True, strErrMsg)

            If Not intRtn.Equals(0) Then
                ' エラーメッセージは CommonFunctions でセットされている
                MessageBox.Show(strErrMsg, MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Cleared before exiting so the Finally block does not show the same message a
                ' second time.
                strErrMsg = ""
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            ' 会社選択へ
            Dim frm As New CompanyEditForm

            ' A form whose DialogResult is already Abort right after construction is disposed
            ' instead of being run.
            If frm.DialogResult = DialogResult.Abort Then
                frm.Dispose()
            Else
                Application.Run(frm)
            End If

            FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 of a trace taken inside this handler is Main itself, so the message names
            ' this method rather than the place where the exception arose.
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                frame.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MDL_M02_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If isMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

#End Region

End Module
