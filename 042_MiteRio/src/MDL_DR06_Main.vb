' Lets only one copy of the program run at a time, by taking a named mutex built from the
' executable path. It then sets visual styles, takes the program ID from the file name, runs
' common initialization and shows the main form unless that form's constructor left Abort. Any
' error message, whether returned by a helper or caught here, is shown once in the Finally.
Imports System.Threading

Module MDL_DR06_Main
    Public Const C_MSGBOX_TITLE As String = "受注更新履歴照会"
    Public Const C_PG_ID As String = "DR06"

    Private m_mutex As Mutex                                '多重起動チェック

    Public g_sMemo As String = ""                           '表示中の履歴のメモ(FRM_DR06_002)
    Public g_sShipVia As String = ""                        '表示中の履歴のShipVia(FRM_DR06_003)
    Public g_sVessel As String = ""                         '表示中の履歴の船名等(FRM_DR06_004)

    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""    '関数からのエラーメッセージ返り値用
        Dim strAppGuid As String        '多重起動チェック用
        Dim blnMutexGeted As Boolean    '多重起動チェック用

        Try
            blnMutexGeted = False

            '多重起動チェック用のミューテックス名を生成
            strAppGuid = Replace(Application.ExecutablePath, "\", "")
            m_mutex = New Mutex(False, strAppGuid)
            ' A zero timeout tests ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                blnMutexGeted = True
            End If

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath), "FkHb_", "")   'DR06 from the menu, D06S as the slips start it (FkHb_D06S.exe)

            '初期化処理・終了処理については共通関数を呼んでいます
            If (FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim frm As New FRM_DR06_001()

            ' An Abort left by the constructor means the form is disposed, not run.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            FK01_Finalize()

        Catch ex As Exception
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' ReleaseMutex throws on a mutex this thread does not own, hence the flag.
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
