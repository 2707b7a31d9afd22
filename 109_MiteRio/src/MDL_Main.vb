' Holds the program entry point and the module-wide state shared across forms. Main permits one
' running instance by taking a named mutex, initializes the FK01 framework under program ID D33,
' logs start-up, runs FRM_D33_001 as the main form and then finalizes FK01. g_sMemo is the memo
' text that the memo dialog reads and writes, and g_Settei holds the display and function
' settings. Any message left in strErrMsg is shown once in the Finally block, and the mutex is
' released only if it was acquired.
Imports System.Threading

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "輸出入経費入力"
    Public Const C_PG_ID As String = "D33"

    Private m_mutex As Mutex

    Public g_sMemo As String = ""

#Region "構造体など"

    ''' <summary>
    ''' New on a structure does not run Initialize, so the four lists stay Nothing until Initialize
    ''' is called.
    ''' </summary>
    Public g_Settei As typSettei = New typSettei

    ''' <summary>
    ''' 表示・機能設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure typSettei

        ''' <summary>表示項目名称</summary>
        Public Hyoji_ItemName As List(Of String)
        ''' <summary>表示項目選択状態</summary>
        Public Hyoji_ItemValue As List(Of Boolean)
        ''' <summary>機能項目名称</summary>
        Public Kinou_ItemName As List(Of String)
        ''' <summary>機能項目選択状態</summary>
        Public Kinou_ItemValue As List(Of Boolean)

        ''' <summary>漢字フォントサイズ(明細部フラグ更新)</summary>
        Public FromFontSize As Single
        ''' <summary>
        ''' Gives each of the four lists a fresh empty instance and sets the default font size to
        ''' 9.75.
        ''' </summary>
        Public Sub Initialize()

            Me.Hyoji_ItemName = New List(Of String)
            Me.Hyoji_ItemValue = New List(Of Boolean)
            Me.Kinou_ItemName = New List(Of String)
            Me.Kinou_ItemValue = New List(Of Boolean)
            Me.FromFontSize = 9.75

        End Sub
    End Structure


#End Region
    ''' <summary>
    ''' メイン関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim sExeFullName As String = ""
        Dim hasHandle As Boolean = False

        Try
            hasHandle = False

            ' Every backslash is removed because a backslash in a mutex name marks a namespace; a
            ' directory C:\App with assembly X gives C:\AppX.exe and then C:AppX.exe, so copies
            ' installed in different folders get different mutex names.
            sExeFullName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New Mutex(False, sExeFullName)
            ' A timeout of zero tests the mutex without blocking; False means another process
            ' already owns it, so this one shows a warning and exits.
            If Not m_mutex.WaitOne(0, False) Then
                hasHandle = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                hasHandle = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID
                ' Exit Sub still passes through Finally, so any message left in strErrMsg is shown
                ' and the mutex is released.
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    '起動失敗.
                    Exit Sub
                End If

                '稼働ログ記録（起動）
                FK01.FK01_WriteOpeLog("起動", "")

                Dim startupForm = New FRM_D33_001
                ' If the form's DialogResult is already Abort right after construction, it is
                ' disposed without being shown.
                If startupForm.DialogResult <> DialogResult.Abort Then
                    Application.Run(startupForm)
                Else
                    startupForm.Dispose()
                End If

                ' Reached only after the message loop ends; an exception jumps past it to Catch.
                FK01.FK01_Finalize()
            End If


        Catch ex As Exception
            ' Frame 0 is Main itself, so the message ends with Main's signature rather than the
            ' method where the exception was thrown.
            Dim clsst As New System.Diagnostics.StackTrace
            Dim st As System.Diagnostics.StackFrame = clsst.GetFrame(0)
            strErrMsg = ex.Message + Chr(13) + Chr(10) + Chr(13) + Chr(10) + st.GetMethod().ToString
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            '多重起動対応 2012/10/04 Add Start
            If hasHandle Then
                ' Guarded by hasHandle because ReleaseMutex throws when the calling thread does
                ' not own the mutex.
                m_mutex.ReleaseMutex()
            End If
            '2012/10/04 Add End
        End Try
    End Sub

End Module
