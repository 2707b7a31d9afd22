' Starts the LS01 program. Main allows one instance per executable path through a named mutex,
' initializes the FK01 common module, logs the start and runs PurchaseDetailForm unless the form
' has already set its DialogResult to Abort. On every path, the Finally block shows any collected
' error, calls FK01_Finalize and releases the mutex only if this process acquired it. The module
' also holds the default condition names, template sheet names, page-layout constants and the
' shared m_Joken that Joken.AddHyoji reads its condition name from. typKinouInfo copies one
' settings record, either from separate values or from an FK01.gtypUnyoInfo.
Option Explicit On

Module MDL_LS01_Main

#Region "定数 プログラム制御"
    'プログラムID
    Public Const C_PG_ID As String = "LS01"

    'メッセージボックス用タイトル
    Public Const C_MSGBOX_TITLE As String = "発注明細表"


    'デフォルト条件名　発注明細表
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "仕入先別発注明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_2 As String = "商品別発注明細表　(２行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_2 As String = "担当者別発注明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "仕入先別発注明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別発注明細表　(１行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別発注明細表(１行形式)"

    Public Const C_DEFAULT_JOKEN_ZAN As String = "発注残明細表"

    'デフォルト条件名　発注合計表
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "発注合計表"

    'テンプレートファイル上のシート名
    'シート名はテンプレート上の名称を使用すること
    '起動時、テンプレートシートより複製し印刷プレビューに使用
    '新規のシートは、この定数を元に生成されます(テンプレート上のシートをコピーすると最終ページより作られてしまうた
    Public Const C_XLS_SHEET_NM_TOK_2 As String = "仕入先別発注明細表２"
    Public Const C_XLS_SHEET_NM_HIN_2 As String = "商品別発注明細表２"
    Public Const C_XLS_SHEET_NM_TAN_2 As String = "担当者別発注明細表２"
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "仕入先別発注明細表１"
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別発注明細表１"
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別発注明細表１"

    Public Const C_XLS_SHEET_NM_ZAN As String = "発注残明細表"

    'テンプレートファイル上のシート名
    'シート名はテンプレート上の名称を使用すること
    '起動時、テンプレートシートより複製し印刷プレビューに使用
    '新規のシートは、この定数を元に生成されます(テンプレート上のシートをコピーすると最終ページより作られてしまうた
    Public Const C_XLS_SHEET_NM_GOKEI As String = "発注合計表"

    'ユーザー条件最大数
    Public Const C_USER_JOKEN_MAX As Integer = 20
#End Region

#Region "定数　発注残明細表設定"
    '==================================================================
    'デザインシート 起動
    '==================================================================
    '発注残明細表
    Public Const MC_DSN_HYO_START_ROW As Integer = 8
    ''' <summary>
    ''' Same start row and row count that Joken.Initialize uses as its defaults.
    ''' </summary>
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60

    '発注残合計表
    Public Const MC_DSN_GOU_START_ROW As Integer = 8
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56
#End Region

#Region "変数"
    '多重起動防止用
    Private m_mutex As System.Threading.Mutex

    '条件
    Public m_Joken As Joken

    Public m_DefaultJokenCount As Integer
    Public m_ExcelTemplateNm As String

    '処理中表示フォーム
    Public m_frmSyori As FRM_COM09_001 = Nothing
#End Region

#Region "印刷オプション・デザインorLeadtools　出力"
    ''' <summary>
    ''' Holds the default condition names as a shared list.
    ''' </summary>
    Public m_defaultJoken As New List(Of String)

#End Region

#Region "メイン"
    ''' <summary>
    ''' Windows Forms requires a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Dim wkErrMsg As String = ""
        Dim wkMutexNm As String
        Dim wkMutexOk As Boolean = False

        Try
            wkMutexOk = False

            '多重起動チェック
            wkMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is the install folder plus the exe name with backslashes removed, because
            ' the kernel object namespace treats a backslash as a separator. Copies started from
            ' different folders therefore get different names and can run side by side.
            m_mutex = New System.Threading.Mutex(False, wkMutexNm)

            ' A zero timeout tests ownership without blocking; False means another process already
            ' holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                wkMutexOk = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Main then falls through to Finally with wkMutexOk False, so no release is
                ' attempted for a mutex this process does not own.
                Application.Exit()
            Else
                wkMutexOk = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID

                '共通初期処理
                If FK01.FK01_Initialize(True, wkErrMsg) <> 0 Then
                    ' Leaving here still runs Finally, which shows any message left in wkErrMsg
                    ' and finalizes FK01.
                    Exit Sub
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Using frm As New PurchaseDetailForm()
                    ' The form can set Abort during construction to skip the message loop
                    ' entirely.
                    If frm.DialogResult <> DialogResult.Abort Then
                        Application.Run(frm)
                    End If
                End Using
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            Dim wkFrame As StackFrame = New StackTrace().GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ToString()

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '共通終了処理
            FK01.FK01_Finalize()

            ' ReleaseMutex throws when the calling thread does not own the mutex, hence this
            ' guard.
            If wkMutexOk Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
#End Region

#Region "機能情報"
    Public Structure typKinouInfo
        Dim PGID As String
        Dim TAN_CD As String
        Dim UNYO_KEY As String
        Dim KEY_NM As String
        Dim CAPTION As String
        Dim UNYO_VAL As String
        Dim HENKO_OK As Boolean
        Dim HYOJI_OK As Boolean
        Dim UNYO_VAL_New As String
        Dim BIKOU_1 As String
        Dim BIKOU_2 As String
        Dim BIKOU_3 As String

        ''' <summary>
        ''' The integer flags become True only when they equal 1; any other value gives False.
        ''' UNYO_VAL_New starts as a copy of the current value.
        ''' </summary>
        Public Sub SetItem(PI_TanCd As String, PI_PGID As String, PI_Key As String, PI_KeyNm As String, PI_Val As String,
                           PI_HenkoOk As Integer, PI_HyojiOk As Integer,
                           Optional PI_Bikou1 As String = "",
                           Optional PI_Bikou2 As String = "",
                           Optional PI_Bikou3 As String = "")
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            UNYO_VAL_New = PI_Val

            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If

            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If

            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3
        End Sub

        ''' <summary>
        ''' Same field mapping as SetItem, but taking the record from FK01, whose flags are already
        ''' Boolean. UNYO_VAL_New again starts equal to UNYO_VAL.
        ''' </summary>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)
            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            UNYO_VAL_New = PI_Unyo.UNYO_VAL
            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK
            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3
        End Sub
    End Structure
#End Region

End Module
