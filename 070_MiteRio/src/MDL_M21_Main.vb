''' <summary>
''' Starts the M21 program as a single instance. A named mutex built from the executable's path
''' blocks a second copy. The shared FK01 routines are then initialized, the main form is run, and
''' FK01 is finalized. Any error text collected in buf is shown in the Finally block, and the mutex
''' is released only if this instance acquired it.
''' </summary>
Module MDL_M21_Main
    Public Const C_MSGBOX_TITLE As String = "補助分類登録"

    Public Const C_PG_ID As String = "M21"

    Private m_mutex As Threading.Mutex

    Public m_kengenHyj As Boolean
    Public m_kengenAdd As Boolean
    Public m_kengenEdt As Boolean
    Public m_kengenDel As Boolean

    Sub Main()

        Dim buf As String = ""
        Dim exeName As String
        Dim mutexLock As Boolean = False

        Try
            'Mutexオブジェクトをプログラムの起動
            mutexLock = False
            ' Backslashes are removed because the Mutex constructor reads a backslash in the name
            ' as a namespace separator.
            exeName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, exeName)

            ' A zero timeout tests without blocking; False means another process already owns the
            ' mutex.
            If m_mutex.WaitOne(0, False) = False Then
                'プログラムが起動している場合

                mutexLock = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()

            Else
                'プログラムが起動していない場合
                mutexLock = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理-------------------------------------------------------------
                FK01.gstrPgID = C_PG_ID 'プログラムID

                ' A nonzero result ends startup before logging, but Finally still shows any
                ' message left in buf and releases the mutex.
                If FK01.FK01_Initialize(True, buf) <> 0 Then
                    Exit Sub
                End If
                '---------------------------------------------------------------------
                '操作ログ出力
                FK01.FK01_WriteOpeLog("起動", "")

                Dim frm As New FRM_M21_001

                ' A form whose DialogResult is already Abort after construction is disposed
                ' without ever being shown.
                If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then

                    Application.Run(frm)
                Else
                    frm.Dispose()
                End If

                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim stMethod As System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame
            stMethod = New System.Diagnostics.StackTrace
            ' Frame 0 of a fresh trace is Main itself, so the message names this method, not the
            ' one that threw.
            sf = stMethod.GetFrame(0)

            buf = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If buf <> "" Then
                MessageBox.Show(buf, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws if the mutex is not owned, so it is called only after a
            ' successful WaitOne.
            If mutexLock = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
