' Program entry point and shared module state. Main lets only one copy run by taking a named
' mutex, then calls FK01_Initialize, logs the start, and runs the main form unless the form
' reports a failed start. FK01_Finalize runs in Finally on every path, and the mutex is released
' there only if it was acquired. The module also holds the condition set m_Joken that
' CellDefinitions reads, plus report-name, sheet-name and layout constants. Its structure loads
' one setting record either from a master row or from a gtypUnyoInfo.
Option Explicit On

Imports JPSprd.cSpdCom
Imports JPSprd.cSpd
Imports JPSprd.cSpdData
Imports GrapeCity.Win.Editors
Imports System.Threading

'************************************************************************************************
'　機能：汎用･定数宣言モジュール
'　説明：
''************************************************************************************************
Module MDL_LS03_Main
    ''' <summary>
    ''' Title used by every message box this module shows.
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "仕入明細表"

    Public Const C_PG_ID As String = "LS03"

    ' --- 標準条件
    ' 仕入先
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "仕入先別仕入明細表(２行形式)"
    ' 商品
    Public Const C_DEFAULT_JOKEN_HIN_2 As String = "商品別仕入明細表　(２行形式)"
    ' 担当者
    Public Const C_DEFAULT_JOKEN_TAN_2 As String = "担当者別仕入明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "仕入先別仕入明細表(１行形式)"
    ' 商品
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別仕入明細表　(１行形式)"
    ' 担当者
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別仕入明細表(１行形式)"

    ' 合計
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "仕入合計表"
    Public Const C_DEFAULT_JOKEN_GOKEI_ZEI As String = "仕入合計表(消費税集計)"


    ' --- Excel用シート名
    Public Const C_XLS_SHEET_NM_TOK_2 As String = "仕入先別仕入明細表２"
    Public Const C_XLS_SHEET_NM_HIN_2 As String = "商品別仕入明細表２"
    Public Const C_XLS_SHEET_NM_TAN_2 As String = "担当者別仕入明細表２"
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "仕入先別仕入明細表１"
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別仕入明細表１"
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別仕入明細表１"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "仕入合計表"
    Public Const C_XLS_SHEET_NM_GOKEI_NUKI As String = "仕入合計表(消費税集計)"


    Public Const C_USER_JOKEN_MAX As Integer = 20
    '
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Held for the whole run so that a second copy finds the name taken.
    ''' </summary>
    Private m_mutex As Mutex

    ''' <summary>
    ''' Shared condition set; GoukeiStruct and Joken.AddHyoji read it directly.
    ''' </summary>
    Public m_Joken As Joken
    Public m_DefaultJokenCount As Integer
    Public m_ExcelTemplateNm As String
    Public m_defaultJoken As New List(Of String)

    '' 処理中ウィンドウのインスタンス
    Public m_frmSyori As FRM_COM09_001 = Nothing

    '仕入明細表達のシートレイアウト定数
    Public Const MC_DSN_HYO_START_ROW As Integer = 8            'デザインシートの表の開始行（始まる1の項目の行）
    ''' <summary>
    ''' Rows per page and start rows of the design sheet. The values 8 and 60 match DataStartLine
    ''' and PageRowCount in Joken.Initialize.
    ''' </summary>
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60             '表の行数
    Public Const MC_DSN_GOU_START_ROW As Integer = 8            'デザインシートの表の開始行（始まる1の項目の行）
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56             '表の行数

    '*********************************************************************************
    '   機能：メイン処理
    '   引数：なし
    ' 戻り値：なし
    '   備考：
    '*********************************************************************************
    Public Sub Main()
        ' Any text left here when Main ends is shown in the Finally block, whichever path set it.
        Dim strMsg As String = ""
        Dim IsSuccess As Boolean

        Try
            'ミューテックスチェック 名前付きミューテックスの取得
            IsSuccess = False

            '同一実行ファイルのフルパスをミューテックス名とする
            Dim MtxName As String = _
            Replace(My.Application.Info.DirectoryPath _
            & My.Application.Info.AssemblyName & ".exe", _
            "\", "")

            ' The name is the executable's directory plus file name with every backslash removed,
            ' since a backslash in a mutex name is read as a namespace separator. Copies started
            ' from the same folder therefore share one name. initiallyOwned is False, so ownership
            ' comes only from the WaitOne below.
            m_mutex = New Threading.Mutex(False, MtxName)

            ' A zero timeout tests without waiting. False means another process holds the mutex,
            ' so this copy warns and exits. IsSuccess stays False, so Finally does not release a
            ' mutex this thread does not own, which would throw.
            If m_mutex.WaitOne(0, False) = False Then
                IsSuccess = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                MDL_LS03_Main.C_MSGBOX_TITLE, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else

                IsSuccess = True

                ' These calls must run before any form is created for the styles and text
                ' rendering to apply.
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'ミューテックスチェック
                '画面の起動

                gstrPgID = C_PG_ID                  'このPGのPGIDをセットする

                '※初期処理
                Const C_OWNER_TOK As Boolean = True
                ' A non-zero result ends Main at once. Finally still shows strMsg, calls
                ' FK01_Finalize and releases the mutex.
                Dim rc As Integer = FK01_Initialize(C_OWNER_TOK, strMsg)
                If rc <> 0 Then Exit Sub        ' 失敗の場合は処理中断

                FK01_WriteOpeLog("起動", "")

                ' Application.Run is skipped when the form's DialogResult is already Abort right
                ' after it is built. Using disposes the form in both cases.
                Using frm As New PurchaseDetailForm
                    ' 起動失敗のとき
                    If frm.DialogResult = DialogResult.Abort Then
                    Else
                        Application.Run(frm)
                    End If
                End Using
            End If

        Catch ex As Exception
            ' The StackTrace is taken here, so frame 0 names Main itself rather than the method
            ' that threw.
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ToString()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_LS03_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' This runs on every path, including the duplicate-instance path where FK01_Initialize
            ' was never called.
            Call FK01_Finalize()

            '----------------------------------------------------------------------
            ' ミューテックスを解放する
            '----------------------------------------------------------------------
            If IsSuccess = True Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    '''''''''''''''''''''''' new UnyoInfo ''''''''''''''''''''''''
    '
    Public Structure typKinouInfo
        ''' <summary>
        ''' One setting record: the value in UNYO_VAL and a working copy in UNYO_VAL_New, edit and
        ''' display permissions, and three remark fields.
        ''' </summary>
        Public PGID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public CAPTION As String
        Public UNYO_VAL As String
        Public HENKO_OK As Boolean
        Public HYOJI_OK As Boolean

        Public UNYO_VAL_New As String

        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        ' マスター１レコード取込
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer,
                           ByVal PI_HyojiOk As Integer, Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")

            Me.TAN_CD = PI_TanCd
            Me.PGID = PI_PGID
            Me.KEY_NM = PI_KeyNm
            Me.UNYO_KEY = PI_Key
            Me.UNYO_VAL = PI_Val
            ' The working copy starts equal to the stored value.
            Me.UNYO_VAL_New = PI_Val
            ' Only exactly 1 gives True; 0, 2 or any other number gives False.
            If PI_HenkoOk = 1 Then
                Me.HENKO_OK = True
            Else
                Me.HENKO_OK = False
            End If
            If PI_HyojiOk = 1 Then
                Me.HYOJI_OK = True
            Else
                Me.HYOJI_OK = False
            End If

            Me.BIKOU_1 = PI_Bikou1
            Me.BIKOU_2 = PI_Bikou2
            Me.BIKOU_3 = PI_Bikou3

        End Sub

        ' 運用情報から取込
        Public Sub CopyItem(ByRef PI_Unyo As gtypUnyoInfo)

            ' Copies each field from gtypUnyoInfo. CAPTION is set neither here nor in SetItem.
            Me.TAN_CD = PI_Unyo.TAN_CD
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


End Module
