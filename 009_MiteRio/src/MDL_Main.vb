' Starts the closing-date change application: Main admits a single running instance, runs the
' shared start-up routine, shows ClosingDateChangeForm and then runs the shared shutdown routine.
' The order matters: the program ID is set before FK01_Initialize, the start log is written only
' after that call returns 0, and FK01_Finalize runs after the form's message loop ends. Error text
' collected along the way is shown once in Finally, which also releases the mutex if it was taken.
' The module also holds g_Target, a shared structure of master type and date strings.
Option Strict On
Option Explicit On

Imports System.Threading

'------------------------------------------------------------------------
'メソッド:Shared Sub Main()
'機能:処理開始地点(ForProcessModeでは定型手順外)
'      アセンブリーの最初に実行する処理を記述。
'      宣言してある方向性に従聞してロジックを記述。
'      コードが長くならないようにする。
'注意:ロジックは原則として記述しないこと。
'------------------------------------------------------------------------
Public Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "マスタ締日変更"
    Public Const C_PG_ID As String = "F71"
    ''' <summary>
    ''' Held at module level so the mutex stays referenced, and therefore owned, until Main ends.
    ''' </summary>
    Private m_mutex As Mutex
    Public g_Target As gtypTarget

    <STAThread()> _
    Public Sub Main()

        Dim sMsg As String = ""
        Dim strMutexName As String
        Dim blnMutexOK As Boolean = False

        Try

            blnMutexOK = False
            ' The name is the exe's full path with backslashes removed, because a backslash in a
            ' mutex name is read as a namespace separator; copies in different folders get
            ' different names.
            strMutexName = _
             Replace(My.Application.Info.DirectoryPath & _
                     My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New Mutex(False, strMutexName)

            ' A zero timeout tests ownership without waiting, so a second instance fails at once.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexOK = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so Main simply continues to Finally and returns
                ' without releasing the mutex it never owned.
                Application.Exit()
            Else
                blnMutexOK = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '制御共通部初期処理
                'ClosingDateCheckerパッケージのメンバに必要な値を設定
                gstrPgID = C_PG_ID

                '定型手順 起動時処理
                If FK01.FK01_Initialize(True, sMsg) = 0 Then
                Else
                    ' Exit Sub still runs Finally, so any message left in sMsg is shown and the
                    ' mutex is released.
                    Exit Sub
                End If

                '操作ログ出力(プログラム起動)
                Call FK01.FK01_WriteOpeLog("起動", "")

                Dim frm As New ClosingDateChangeForm
                'frmコールがAbortの場合[xボタンは、Initializeで設定したAbortDialog]は、アプリケーションを起動しない
                If (frm.DialogResult() <> Windows.Forms.DialogResult.Abort) Then
                    Application.Run(frm)
                Else
                    frm.Dispose()
                End If

                '定型手順 終了時処理
                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim sTrace As New Diagnostics.StackTrace
            Dim sFrame As Diagnostics.StackFrame
            sFrame = sTrace.GetFrame(0)
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method where the exception was thrown.
            sMsg = ex.Message & vbCrLf & vbCrLf & sFrame.GetMethod().ToString()
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, _
                                C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
            If blnMutexOK Then
                ' Only the owning thread may call ReleaseMutex; calling it without ownership
                ' throws, hence the flag check.
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    '*************************************************************************************
    '機能      : 対象の定義
    '*************************************************************************************
    Public Structure gtypTarget
        ''' <summary>
        ''' マスタ区分
        ''' </summary>
        Public MstType As MstType
        Public NewSimeYmd_1st As String
        Public OldSimeYmd_Limit As String
        Public NextDay_Of_OldSimeYmd_Limit As String

        Public Sub Initialize()
            Me.MstType = MstType.Seqsk
            Me.NewSimeYmd_1st = ""
            Me.OldSimeYmd_Limit = ""
            ' This resets the fields to Seqsk and empty strings; a new structure would otherwise
            ' hold Nothing in its string fields.
            Me.NextDay_Of_OldSimeYmd_Limit = ""
        End Sub
    End Structure

    ''' <summary>
    ''' マスタ区分
    ''' </summary>
    Public Enum MstType
        ''' <summary>
        ''' Seqsk is 0 and Sihsk is 1, so Seqsk is also the value of any MstType field that was
        ''' never set.
        ''' </summary>
        Seqsk   ' 得意先
        Sihsk   ' 仕入先
    End Enum
End Module
