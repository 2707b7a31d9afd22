' Starts the program. A named mutex built from the executable path lets only one copy run from a
' given path. The program ID is taken from the executable name. FK01 is initialised and the launch
' is logged. PurchaseHistoryForm runs as the main window unless it already reports Abort, and FK01
' is finalised afterwards. The Finally block shows any error text and releases the mutex only if
' this process acquired it. g_sMemo and g_sShipVia are shared strings that MemoViewForm and
' ShipViaViewForm display on load.
Option Strict On
Option Explicit On
Option Infer Off

Module MDL_Main

    ' ============================================================================
    ' *
    ' *                            定数定義                                        
    ' *
    ' ============================================================================

    ''// メッセージボックスタイトル // 
    Public Const C_MSGBOX_TITLE As String = "仕入更新履歴照会"

    ''// 自身のプログラムID
    Public Const C_PG_ID As String = "DR31"

    ''// アプリケーションの二重起動防止用 // 
    Dim m_mutex As System.Threading.Mutex

    '-------------------------------------------------------------------------------
    '　機能：メイン処理
    '　引数：なし
    ' 戻値：なし
    ' 備考：
    '-------------------------------------------------------------------------------
    <STAThread()> _
    Public Sub Main()

        'エラーメッセージ
        Dim strERR_MSG As String = ""

        Const C_ONE_ONLY As String = "このアプリケーションを複数起動することはできません"

        ' Set only when WaitOne succeeds, because ReleaseMutex throws if the calling thread does
        ' not own the mutex.
        Dim blnInitMutex As Boolean
        Dim strFilePath As String

        Try
            ''// 初期化 //
            blnInitMutex = False

            ''// 二重起動防止 //
            strFilePath = Replace(Application.ExecutablePath, "\", "")
            ' A mutex name may not contain a backslash, so the backslashes are removed from the
            ' path. "C:\Tools\FkHb_DR31.exe" gives "C:ToolsFkHb_DR31.exe". Copies run from different
            ' folders do not block each other.
            m_mutex = New System.Threading.Mutex(False, strFilePath)

            ' A timeout of 0 returns at once, so a second copy warns and exits instead of waiting
            ' for the first to close.
            If m_mutex.WaitOne(0, False) = False Then
                blnInitMutex = False
                MessageBox.Show(C_ONE_ONLY, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                blnInitMutex = True

                ''// アプリケーション処理 //
                Application.EnableVisualStyles()
                ' This must run before any window is created, or it throws
                ' InvalidOperationException.
                Application.SetCompatibleTextRenderingDefault(False)

                'PG_ID
                FK01.gstrPgID = Replace(IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath), "FkHb_", "")   'DR31 from the menu, D31S as the slips start it (FkHb_D31S.exe)
                'FK共通部品を使用する場合はコール
                If FK01.FK01_Initialize(True, strERR_MSG) <> 0 Then
                    ' Leaving here still runs Finally, so strERR_MSG is shown if it holds text and
                    ' the mutex is released, but FK01_Finalize is skipped.
                    Exit Sub
                End If

                ' 操作ログ出力
                FK01.FK01_WriteOpeLog("起動", "")

                Dim fwed As New PurchaseHistoryForm
                ' DialogResult is read after construction but before the form is shown, so an
                ' Abort set during construction disposes the form without starting a message loop.
                If fwed.DialogResult = DialogResult.Abort Then
                    'Abortの場合は、Applicationを起動しない
                    fwed.Dispose()
                Else
                    Application.Run(fwed)
                End If
                'FK共通部品を使用する場合はコール

                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            'エラーをセット
            Dim st As New System.Diagnostics.StackTrace()
            ' The StackTrace is created here, so frame 0 is Main itself, not the method that
            ' threw.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ''// ミューテックスの解放 //
            If blnInitMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    'メモ
    Public g_sMemo As String = ""
    'ShipVia
    Public g_sShipVia As String = ""
End Module
