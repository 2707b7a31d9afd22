' Starts the sales results report as a single instance per executable path, then runs the shared
' initialization, shows the main form and finalizes. The module also holds the message box title,
' the program ID and the constants and enums for the trend grid's layout, plus shared condition
' and processing-form references that start as Nothing. Any error message, from initialization or
' an exception, is shown once in Finally, which releases the mutex only when this process acquired
' it.
Imports FarPoint.Win.Spread

Module MDL_LU43_Main

    '****************************************************************************************
    '** 共通定数定義
    '****************************************************************************************
    Public Const C_MSGBOX_TITLE As String = "売上実績表"
    Public Const C_PG_ID As String = "LU43"

    '// 推移の最大項目数
    Public Const C_SUII_KIKAN_TUKISU_MAX As Integer = 24

    '// 推移の１行の項目数
    Public Const C_SUII_ONE_ROWS As Integer = 5

    '// 推移のデータ項目
    Public Enum Suii_DataType
        KonUri
        KonAra
        ZenUri
        ZenAra
        YsnUri
        YsnAra
    End Enum

    '// 推移の項目
    Public Enum Suii_KoumokuType
        ZenJisseki
        KonJisseki
        ZennenHi
        Mokuhyo
        TasseiRitu
    End Enum


    '****************************************************************************************
    '** 共通変数定義 
    '****************************************************************************************
    Private m_mutex As System.Threading.Mutex
    Public m_Joken As SalesSummaryReport.Joken = Nothing
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '*******************************************************************************
    '*                      M A I N
    '-------------------------------------------------------------------------------
    ' 引数：なし
    ' 戻値：なし
    '*******************************************************************************
    <STAThread()>
    Sub Main()
        Dim W_ErrMsg As String = ""             ' エラーメッセージ
        Dim W_AppPath As String                 ' フォルダ区切記号(￥)なし実行可能パス
        Dim W_MutexFlg As Boolean = False       ' ミューテックスオブジェクト生成フラグ

        Try

            ' The mutex name is the executable's full path with every backslash removed, because
            ' backslashes are reserved in kernel object names; copies run from different folders
            ' therefore get different names and may run together.
            W_MutexFlg = False

            '------------------------------------------------------------------------------------------
            '   実行フォルダのチェック（二重起動のチェック）
            '------------------------------------------------------------------------------------------
            '実行可能パス取得
            W_AppPath = Replace(My.Application.Info.DirectoryPath + _
                                My.Application.Info.AssemblyName + ".exe", "\", "")

            'ミューテックスオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, W_AppPath)

            '既に起動していると分かった場合は終了する
            If m_mutex.WaitOne(0, False) = False Then
                ' WaitOne with a zero timeout returns at once, and False means another process
                ' owns the mutex; the flag stays False so Finally never releases a mutex this
                ' process does not hold.
                W_MutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                ' True records ownership, so Finally knows it must release the mutex.
                W_MutexFlg = True


                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = MDL_LU43_Main.C_PG_ID

                '-------------------------------------------------------------------------------
                '　ファンクション01(初期処理)呼出し
                '-------------------------------------------------------------------------------
                If FK01.FK01_Initialize(True, W_ErrMsg) <> 0 Then
                    ' Exit Sub inside Try still runs Finally, so any message set by the
                    ' initialization is displayed and the mutex is released, while FK01_Finalize
                    ' is skipped.
                    Exit Sub
                End If

                '// 操作ログ
                FK01.FK01_WriteOpeLog("起動", "")

                '-------------------------------------------------------------------------------
                '　メイン画面呼出処理
                '-------------------------------------------------------------------------------
                Using MainFrm As New SalesPerformanceForm
                    ' The form's constructor can set Abort to stop start-up; the form is then
                    ' disposed without being shown, and finalization still runs.
                    If MainFrm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                        '中断（異常終了）の場合
                    Else
                        Application.Run(MainFrm)
                    End If
                End Using

                '------------------------------------------------------------------------------
                '   ファンクション02(終了)呼出し
                '------------------------------------------------------------------------------
                FK01.FK01_Finalize()
            End If

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is Main itself, not the method where the exception was
            ' thrown.
            Dim st As New StackTrace()
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & "" & _
                       st.GetFrame(0).GetMethod().ToString
        Finally

            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_MSGBOX_TITLE, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If W_MutexFlg = True Then
                ' ReleaseMutex has to run on the thread that acquired the mutex, which is this
                ' same Main thread.
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
