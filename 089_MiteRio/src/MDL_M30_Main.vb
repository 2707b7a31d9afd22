''' <summary>
''' Program entry point for the staff permission tool. It allows one running copy per executable
''' path through a named mutex, then sets up visual styles and the FK01 environment. It runs
''' TantoPermissionForm and finalizes FK01 afterwards. Errors are collected in strMsg and shown once
''' in Finally. The mutex is released only when this process took it.
''' </summary>
Module MDL_M30_Main

    ''' <summary>メッセージ枠タイトル文字列</summary>
    Public Const C_MSGBOX_TITLE As String = "担当者機能制限"

    ''' <summary>プログラムID</summary>
    Public Const C_PG_ID As String = "M30"

    ''' <summary>単一起動判断用</summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>権限クラス</summary>
    Public m_clsKengen As CLS_M30_Kengen

    ''' <summary>メイン処理</summary>
    <STAThread()> _
    Public Sub Main()

        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim bRet As Boolean = False

        Try

            bRet = False

            ' Backslashes are stripped from the exe path to form the name, so copies started from
            ' the same folder collide while copies in other folders do not.
            strMutexName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe",
                                   "\", "")

            m_mutex = New System.Threading.Mutex(False, strMutexName)

            ' A zero timeout returns at once, and false means another process already holds the
            ' mutex.
            If (m_mutex.WaitOne(0, False) = False) Then

                'すでに起動していると判断する
                bRet = False

                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                MDL_M30_Main.C_MSGBOX_TITLE,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)

                System.Windows.Forms.Application.Exit()


            Else

                bRet = True

                System.Windows.Forms.Application.EnableVisualStyles()
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                'プログラムID設定
                FK01.gstrPgID = MDL_M30_Main.C_PG_ID

                '初期処理
                If (FK01.FK01_Initialize(True, strMsg) <> 0) Then
                    ' Exit Sub still runs Finally, so any text in strMsg is shown and the mutex is
                    ' released.
                    Exit Sub
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Using frmbase As New TantoPermissionForm()

                    ' Checked before Run so the form can set Abort while it is being created,
                    ' which skips showing it.
                    If frmbase.DialogResult <> Windows.Forms.DialogResult.Abort Then

                        System.Windows.Forms.Application.Run(frmbase)

                    End If

                End Using

                '終了処理
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception

            ' Frame 0 of a freshly built trace is Main itself, so the message names Main rather
            ' than the method that threw.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame
            sf = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally

            If (strMsg <> "") Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If (bRet = True) Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
