' Starts the LU44 program as a single instance. A named mutex, built from the executable's folder
' and assembly name with the backslashes removed, blocks a second launch. The shared FK01 layer is
' then initialized with the program ID, DailyTransactionForm runs as the main window, and FK01 is
' finalized when the form closes. The Finally block shows any collected error and releases the
' mutex only if this process acquired it.
Option Strict On

Module MDL_LU44_Main

    Public Const C_MSGBOX_TITLE As String = "取引日計表"
    Public Const C_PG_ID As String = "LU44"

    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_Joken As Joken
    Private m_mutex As System.Threading.Mutex

    Public ReadOnly Property SpreadGokeiBkColor As System.Drawing.Color
        Get
            Return FK01.gcolorGokeiBack
        End Get
    End Property

    Public ReadOnly Property SpreadGokeiFontColor As System.Drawing.Color
        Get
            Return FK01.gcolorGokeiFore
        End Get
    End Property

    <System.STAThreadAttribute()> _
    Public Sub Main()
        Dim ErrMsg As String = ""
        Dim strFLLStr As String
        Dim Mutex_Flg As Boolean = False

        Try
            Mutex_Flg = False

            'タスク多重起動禁止
            strFLLStr = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strFLLStr)

            ' A zero timeout makes this a non-blocking check. False means another process already
            ' holds the mutex, so Mutex_Flg stays False and nothing is released later.
            If m_mutex.WaitOne(0, False) = False Then
                Mutex_Flg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                '初期処理実行
                Mutex_Flg = True
                '' ビジュアルスタイルを有効にする
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'PG-ID設定--------------------------------------------------
                FK01.gstrPgID = C_PG_ID
                ' Jumping to exits still runs the Finally block, so the initialization error in
                ' ErrMsg is shown and the mutex is released, but FK01_Finalize is skipped.
                If FK01.FK01_Initialize(True, ErrMsg) <> 0 Then GoTo exits

                Using dlgAbout As New DailyTransactionForm
                    ' If the form has already set its DialogResult to Abort while being created,
                    ' the message loop is never started.
                    If dlgAbout.DialogResult <> DialogResult.Abort Then
                        Application.Run(dlgAbout)
                    End If
                End Using
                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is Main itself, so the message names this method rather
            ' than the place where the exception was thrown.
            Dim Sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & Sf.GetMethod.ToString
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Mutex_Flg = True Then m_mutex.ReleaseMutex()

        End Try
exits:
        Exit Sub

    End Sub

End Module
