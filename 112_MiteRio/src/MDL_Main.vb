''' <summary>
''' Starts the program as a single instance. A named mutex built from the executable's folder and
''' assembly name blocks a second launch. Otherwise FK01 is initialised, the start is logged, the
''' form runs and FK01 is finalised. Any exception becomes a message shown in Finally, and the mutex
''' is released only when this process acquired it.
''' </summary>
Module MDL_Main
    Private m_mutex As System.Threading.Mutex
    Public Const C_MSGBOX_TITLE As String = "生産入力"
    Public Const C_PG_ID As String = "D61"
    Public g_Settei As typSettei = Nothing

    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutexName As String
        Dim blnOwned As Boolean = False
        Try
            blnOwned = False
            ' Backslashes are removed because the mutex name is built from a file path, and a
            ' backslash in a mutex name marks a namespace prefix; for example "C:\App" & "Prod" &
            ' ".exe" becomes "C:AppProd.exe".
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout returns at once, and False means another process already holds a
            ' mutex with the same name.
            If Not m_mutex.WaitOne(0, False) Then
                blnOwned = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                blnOwned = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                FK01.gstrPgID = C_PG_ID
                ' Exit Sub inside Try still runs Finally, so the mutex is released and whatever
                ' strErrMsg holds is shown.
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Sub
                End If
                FK01.FK01_WriteOpeLog("起動", "")
                Dim frm As New ProductionInputForm()
                ' If the form already reports Abort right after construction, it is disposed
                ' without ever being run.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                Else
                    frm.Dispose()
                End If
                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the frame that threw, so the message
            ' always names this method.
            Dim frame As StackFrame = (New StackTrace()).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnOwned Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Because g_Settei starts as Nothing, its lists are Nothing until Initialize creates them and
    ''' sets the 9.75 font size.
    ''' </summary>
    Public Structure typSettei
        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)
        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)
        Public FromFontSize As Single
        Public Sub Initialize()
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            FromFontSize = 9.75
        End Sub
    End Structure
End Module
