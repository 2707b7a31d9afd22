' Starts the DL42 program as one instance per executable path. It takes a named mutex without
' waiting, runs the common FK01 initialization, writes a start entry to the operation log and runs
' FRM_DL42_001 as the main form unless that form reports Abort. Any exception text, or a message
' left in strErrMsg by initialization, is shown in a message box before the mutex is released. The
' module also holds public condition and data-table fields at module level.
Option Explicit On
Module MDL_DL42_Main
    '-----------------------------------------------------------------------------------
    ' 定数 
    '-----------------------------------------------------------------------------------
    ' メッセージボックス・タイトル(pgID付)
    Public Const C_MSGBOX_TITLE As String = "海外文書(受注)"
    Public Const C_PG_ID As String = "DL42"

    ''' <summary>
    ''' アプリケーションの多重起動防止に使用するmutex
    ''' </summary>
    ''' <remarks></remarks>
    Private m_mutex As Threading.Mutex

    Public m_Joken As Joken
    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_dtMeisai As DataTable

    '-----------------------------------------------------------------------------------
    ' Main処理
    '-----------------------------------------------------------------------------------
    Public Sub Main()
        Dim strErrMsg As String = ""             'エラーメッセージ
        Dim strMutex As String
        Dim MutexExist As Boolean = False
        Try
            MutexExist = False
            ' Backslashes are stripped because a mutex name treats them as a namespace prefix. The
            ' install folder is part of the name, so copies of the program in different folders do
            ' not block each other.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, strMutex)
            ' 多重起動を確認
            If m_mutex.WaitOne(0, False) = False Then
                ' Reached when WaitOne, with a zero timeout, finds the mutex already owned by
                ' another process. MutexExist stays False, so Finally does not try to release a
                ' mutex this process never acquired.
                MutexExist = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                MutexExist = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID

                '初期処理
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    Return
                End If

                ' 操作ログ書き込み
                FK01_WriteOpeLog("起動", "")


                ' Using disposes the main form once Application.Run returns, or at once when the
                ' form reported Abort.
                Using frmMain As New FRM_DL42_001
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

                FK01_Finalize()
            End If
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is Main itself, so the message names Main rather
            ' than the method that actually threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Only the owner of a mutex may release it, so ReleaseMutex runs only after WaitOne
            ' has succeeded.
            If MutexExist Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
