' Startup module for the payment detail report program. It holds the report and sheet names, the
' layout constants and the shared state used across the program, plus a structure for one settings
' record. Main lets only one instance per executable path run, using a named mutex. It then
' initialises FK01, logs the start, shows PaymentDetailForm and finalises FK01. Any error or
' initialisation message is shown in the Finally block, which also releases the mutex when this
' process acquired it.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports GrapeCity.Win.Editors
Module MDL_LS04_Main
    ''***************************************************************************************
    ''*  機能｜名称定数定義
    ''***************************************************************************************
    Public Const C_MSGBOX_TITLE As String = "支払明細表"

#Region "メニュー関連"
    Public Const C_PG_ID As String = "LS04"
#End Region

    Public m_Joken As PaymentDetailModule.Joken        '条件

    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "支払先別支払明細表"
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別支払明細表"
    Public Const C_DEFAULT_JOKEN_KESI As String = "消込残合計表"
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "支払合計表"
    Public m_DefaultJokenCount As Integer
    Public m_defaultJoken As List(Of String) = New List(Of String)

    'Excel出力時のシート名称
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "支払先別支払明細表"
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別支払明細表"
    Public Const C_XLS_SHEET_NM_KESI As String = "消込残合計表"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "支払合計表"


    Public Const C_USER_JOKEN_MAX As Integer = 20 '全フォルダまとめの中で表示できるテンプレート数の最大値

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Public Const MC_DSN_HYO_START_ROW As Integer = 8
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60
    Public Const MC_DSN_GOU_START_ROW As Integer = 8
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56

    'フォーム
    Public m_frmSyori As FRM_COM09_001 = Nothing '処理中

    Public m_ExcelTemplateNm As String          '出力Excelテンプレート名

    ''' <summary>
    ''' One settings record. Both fill methods set UNYO_VAL_New to the same value as UNYO_VAL, so
    ''' the two differ only after something changes UNYO_VAL_New. Neither method sets CAPTION, so it
    ''' keeps whatever value it held before.
    ''' </summary>
    Public Structure typKinouInfo
        Dim PGID As String
        Dim TAN_CD As String        '担当者コード
        Dim UNYO_KEY As String      '利用するキー値
        Dim KEY_NM As String        '運用キーの名称
        Dim CAPTION As String       '設定箇所の機能名称
        Dim UNYO_VAL As String      '運用値
        Dim HENKO_OK As Boolean     '変更可能フラグ
        Dim HYOJI_OK As Boolean     '表示ON/OFF
        Dim UNYO_VAL_New As String  '運用値
        Dim BIKOU_1 As String       '備考
        Dim BIKOU_2 As String       '備考
        Dim BIKOU_3 As String       '備考

        ''' <summary>
        ''' データセット
        ''' </summary>
        Sub SetItem(PI_TanCd As String, PI_PGID As String, PI_Key As String, PI_KeyNm As String,
                    PI_Val As String, PI_HenkoOk As Integer, PI_HyojiOk As Integer,
                    Optional PI_Bikou1 As String = "", Optional PI_Bikou2 As String = "", _
                    Optional PI_Bikou3 As String = "")
            Me.TAN_CD = PI_TanCd '担当者コード
            Me.PGID = PI_PGID
            Me.KEY_NM = PI_KeyNm
            Me.UNYO_KEY = PI_Key
            Me.UNYO_VAL = PI_Val
            Me.UNYO_VAL_New = PI_Val
            ' Only exactly 1 becomes True; 0, -1, 2 or any other value becomes False. HYOJI_OK
            ' follows the same rule.
            If PI_HenkoOk = 1 Then Me.HENKO_OK = True Else Me.HENKO_OK = False
            If PI_HyojiOk = 1 Then Me.HYOJI_OK = True Else Me.HYOJI_OK = False
            Me.BIKOU_1 = PI_Bikou1
            Me.BIKOU_2 = PI_Bikou2
            Me.BIKOU_3 = PI_Bikou3

        End Sub

        ''' <summary>
        ''' 運用情報データのデータクラスからコピー
        ''' </summary>
        ''' <param name="PI_Unyo"></param>
        Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            Me.TAN_CD = PI_Unyo.TAN_CD '担当者コード
            Me.PGID = PI_Unyo.PGID
            Me.KEY_NM = PI_Unyo.KEY_NM
            Me.UNYO_KEY = PI_Unyo.UNYO_KEY
            Me.UNYO_VAL = PI_Unyo.UNYO_VAL
            Me.UNYO_VAL_New = PI_Unyo.UNYO_VAL
            Me.HENKO_OK = PI_Unyo.HENKO_OK
            Me.HYOJI_OK = PI_Unyo.HYOJI_OK
            Me.BIKOU_1 = PI_Unyo.BIKOU_1
            Me.BIKOU_2 = PI_Unyo.BIKOU_2
            Me.BIKOU_3 = PI_Unyo.BIKOU_3
        End Sub
    End Structure

    Private m_mutex As System.Threading.Mutex
    ''' <summary>
    ''' 開始位置
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim mutexCreated As Boolean = False

        Try
            mutexCreated = False
            ' Backslashes are removed because a backslash in a named mutex is read as a namespace
            ' separator. For example, "C:\Apps" plus "LS04" plus ".exe" becomes "C:AppsLS04.exe".
            ' A copy started from another folder gets a different name and can run alongside this
            ' one.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A timeout of 0 returns at once, giving False when another process already holds the
            ' mutex.
            If Not m_mutex.WaitOne(0, False) Then
                ' すでに起動していると判断する
                mutexCreated = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' アプリケーションを終了する
                System.Windows.Forms.Application.Exit()
                ' mutexCreated is still False here, so the Finally block skips ReleaseMutex on a
                ' mutex this process does not own.
                Exit Sub
            End If
            mutexCreated = True
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'AppContext初期処理
            FK01.gstrPgID = C_PG_ID
            ' On a nonzero result the sub exits at once. Finally still shows strMsg if
            ' initialisation filled it, and still releases the mutex.
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then Exit Sub

            '--------------------------------------------------------------------------------
            'オペレーションログ出力
            '--------------------------------------------------------------------------------
            FK01.FK01_WriteOpeLog("起動", "")
            Using fmMain As New PaymentDetailForm
                ' The form can set DialogResult to Abort while it is being constructed, and then
                ' the message loop is never started.
                If fmMain.DialogResult <> DialogResult.Abort Then
                    Application.Run(fmMain)
                End If
            End Using

            'AppContext終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            'エラートラップ
            With New StackTrace().GetFrame(0)
                ' GetFrame(0) of a new StackTrace is Main itself, so the message names Main rather
                ' than the method where the exception was thrown.
                strMsg = ex.Message + vbCrLf + vbCrLf + .GetMethod.ToString
            End With
        Finally
            If (strMsg <> "") Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex is called only after WaitOne succeeded, because releasing a mutex this
            ' thread does not own would throw.
            If (mutexCreated) Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
