' Starts the application as a single instance per executable path, using a named mutex. It then
' initialises the shared FK01 state, logs the start, runs LotSlipEntryForm and finalises. The
' Finally block shows any error and releases the mutex only if this process acquired it.
Option Explicit On
Option Strict On

Imports MiteRio.FK01

Module MDL_Main


    ''' <summary>
    ''' MsgBoxタイトル
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "生産更新履歴照会"

    ''' <summary>
    ''' 画面ID
    ''' </summary>
    Public Const C_PG_ID As String = "DR61"


    ''' <summary>
    ''' Mutexオブジェクト
    ''' </summary>
    Private m_mutex As System.Threading.Mutex
    ''' <summary>
    ''' 複数起動抑止用処理
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        Dim ErrMsg As String = ""
        Dim mtxName As String
        Dim mtxUse As Boolean = False

        Try

            ' Mutex名を決定する
            mtxUse = False
            ' The mutex name is the full executable path without backslashes, because a backslash
            ' in a kernel object name is read as a namespace separator. Copies started from
            ' different folders do not block each other.
            mtxName = Replace(System.Windows.Forms.Application.ExecutablePath, "\", "")
            'Mutexオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, mtxName)

            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                'すでに起動していると判断する
                mtxUse = False
                ' mtxUse stays False here, so Finally does not release a mutex this process never
                ' owned.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'アプリケーションを終了する
                Application.Exit()
                Exit Sub
            Else
                mtxUse = True
            End If

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath), "FkHb_", "")   'DR61 from the menu, D61S as the slips start it (FkHb_D61S.exe)
            ' On failure this jumps past FK01_Finalize. Finally still shows ErrMsg and releases
            ' the mutex.
            If FK01_Initialize(True, ErrMsg) <> RTN_OK Then GoTo Exit_Sub

            FK01_WriteOpeLog("起動", "")

            Dim f As New LotSlipEntryForm

            ' An Abort result right after construction means the form's setup declined to open. It
            ' is disposed without entering the message loop.
            If f.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                f.Dispose()
            Else
                Application.Run(f)
            End If

            FK01_Finalize()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            ErrMsg = ex.Message + vbCrLf + vbCrLf + _
              sf.GetMethod.ToString
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If mtxUse = True Then
                'Mutexを解放する
                m_mutex.ReleaseMutex()
            End If
        End Try
Exit_Sub:
    End Sub


End Module
