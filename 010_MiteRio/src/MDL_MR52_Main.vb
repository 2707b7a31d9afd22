' Entry point that allows only one running copy per executable path, then runs setup, the main
' form and shutdown. Any error message is shown at the end, and the single-instance lock is
' released only if it was taken.
Option Strict Off
Option Explicit On

Module MDL_MR52_Main

    '------------------------------------------------------------------------------
    '   変数宣言部
    '------------------------------------------------------------------------------

    Public Const C_MSGBOX_TITLE As String = "商品履歴照会"        '　メッセージボックスタイトル
    Public Const C_PG_ID As String = "MR52"                       '　ＰＧＩＤ

    Private m_mutex As System.Threading.Mutex


    Public Sub Main()

        Dim strErrMsg As String = ""    '　エラーメッセージ
        Dim strMutex As String
        Dim blnMtxRet As Boolean = FALSE

        Try

            blnMtxRet = FALSE

            ' The mutex name is the executable's full path with backslashes removed, because
            ' backslashes in kernel object names are reserved for namespace prefixes.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutex)

            ' A zero timeout tests ownership without blocking; false means another process already
            ' holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                blnMtxRet = FALSE
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            Else
                ' The flag records that this process owns the mutex, so Finally releases it only
                ' then, since releasing an unowned mutex throws.
                blnMtxRet = TRUE
            End If

            'E.WIN9X XP以降の視覚効果を可能にする
            System.Windows.Forms.Application.EnableVisualStyles()
            'F.WIN9x XP以降の描画モードを設定する
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            'システム定数の設定
            gstrPgID = C_PG_ID


            '　初期処理
            If FK01_Initialize(TRUE, strErrMsg) <> 0 Then
                ' Leaving here still runs Finally, which shows any message set by initialization
                ' and releases the mutex.
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            'メインフォームの実行
            Dim FRM_MAIN As New FRM_MR52_001
            ' A DialogResult of Abort right after construction means the form cannot start, so it
            ' is disposed instead of run.
            If FRM_MAIN.DialogResult <> DialogResult.Abort Then
                Application.Run(FRM_MAIN)
            Else
                FRM_MAIN.Dispose()
            End If

            '　終了処理
            FK01_Finalize()


        Catch Excep As Exception
            Dim st As New StackTrace()                  ' スタックトレースオブジェクトを作成
            Dim sf As StackFrame = st.GetFrame(0)       ' 最初のフレームを取得
            strErrMsg = Excep.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally
            ' Messages from both initialization failure and caught exceptions reach the user here.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMtxRet = TRUE Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
