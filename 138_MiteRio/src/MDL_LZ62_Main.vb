' Shared constants, the setting record type and the startup routine for the production detail
' report program. Main allows only one copy per executable path by taking a named mutex. It then
' sets FK01's program ID, initializes FK01 and logs startup. It runs ProductionDetailForm as the
' message loop and finally calls FK01_Finalize. Any error text is shown once in the Finally block,
' and the mutex is released there only if it was taken.
Option Explicit On

Module MDL_LZ62_Main

    ' メッセージボックスタイトル, 処理ID
    Public Const C_MSGBOX_TITLE As String = "生産明細表"
    Public Const C_PG_ID As String = "LZ62"

    ' Excel出力パラメータ
    Public Const C_DEFAULT_JOKEN_KAN_2 As String = "完成品別生産明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_BHN_2 As String = "材料別生産明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_KAN_1 As String = "完成品別生産明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_BHN_1 As String = "材料別生産明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_GOKEI_KAN As String = "完成品合計表"
    Public Const C_DEFAULT_JOKEN_GOKEI_BHN As String = "材料合計表"

    Public Const C_XLS_SHEET_NM_KAN_2 As String = "完成品別生産明細表２"
    Public Const C_XLS_SHEET_NM_BHN_2 As String = "材料別生産明細表２"
    Public Const C_XLS_SHEET_NM_KAN_1 As String = "完成品別生産明細表１"
    Public Const C_XLS_SHEET_NM_BHN_1 As String = "材料別生産明細表１"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "生産合計表"


    ' User指定条件の条件クリア用回数
    Public Const C_USER_JOKEN_MAX As Integer = 20

    ' 運用情報
    Public Structure typKinouInfo
        Public PGID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String             ' タイトル
        Public CAPTION As String

        Public UNYO_VAL As String
        Public HENKO_OK As Boolean
        Public HYOJI_OK As Boolean
        Public UNYO_VAL_New As String

        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String

        ''' <summary>
        ''' Only the value 1 turns a flag on; 0, 2 or any other integer gives False. UNYO_VAL_New
        ''' starts as a copy of PI_Val, so the current and new values begin equal.
        ''' </summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String,
                          ByVal PI_Key As String, ByVal PI_KeyNm As String,
                          ByVal PI_Val As String, ByVal PI_HenkoOk As Integer,
                          ByVal PI_HyojiOk As Integer,
                          Optional ByVal PI_Bikou1 As String = "",
                          Optional ByVal PI_Bikou2 As String = "",
                          Optional ByVal PI_Bikou3 As String = "")

            Me.TAN_CD = PI_TanCd
            Me.PGID = PI_PGID
            Me.KEY_NM = PI_KeyNm
            Me.UNYO_KEY = PI_Key
            Me.UNYO_VAL = PI_Val
            Me.UNYO_VAL_New = PI_Val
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

        ''' <summary>
        ''' The source is passed ByRef but only read. UNYO_VAL_New is seeded from the source's
        ''' UNYO_VAL, not from any pending value it holds.
        ''' </summary>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)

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

    ' Excel VBA マクロ支援を利用する場合 gSubConvert_FromVBReport を実行する
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ' VBReport_XLST セル追加行, ページ行数
    Public Const MC_DSN_HYO_START_ROW As Integer = 8    '元の情報の開始行
    ''' <summary>
    ''' Rows per page for the detail layout, against 56 for the total layout. Both layouts start at
    ''' row 8.
    ''' </summary>
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60
    Public Const MC_DSN_GOU_START_ROW As Integer = 8    '元の情報の開始行
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56

    ''' <summary>
    ''' Held for the life of the process and released only in Main's Finally block.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_Joken As ProductionDetailReport.Joken     '条件
    Public m_DefaultJokenCount As Integer
    Public m_ExcelTemplateNm As String
    Public m_defaultJoken As New List(Of String)

    ' ------------------------------------------------------------------------------
    '   メイン処理
    '       処理内容．．．メイン処理
    ' ------------------------------------------------------------------------------
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutexNm As String = ""
        Dim bolMu As Boolean

        Try
            bolMu = False

            ' The name is the directory, the assembly name and ".exe" joined with every backslash
            ' removed, e.g. "C:\Apps" + "X" + ".exe" gives "C:AppsX.exe". Windows treats a
            ' backslash in a mutex name as a namespace separator. The same program installed in
            ' another folder gets another name and is not blocked.
            strMutexNm = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            ' A zero timeout returns at once. False means another running process already owns
            ' this name.
            If m_mutex.WaitOne(0, False) = False Then
                bolMu = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' This is set only after ownership is confirmed. Calling ReleaseMutex on a mutex the
            ' thread does not own throws.
            bolMu = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '   グローバル変数に各個別処理ＩＤを設定する(データベース接続が必要なＩＤのみ)
            FK01.gstrPgID = C_PG_ID

            '   メイン処理開始
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                '   終了
                Exit Sub

            Else
                ' 起動ログ出力
                FK01.FK01_WriteOpeLog("起動", "")
            End If

            '   初期画面の表示
            Using defMenu As New ProductionDetailForm
                ' If the form's DialogResult is already Abort right after construction, the
                ' message loop is skipped and Using still disposes the form.
                If defMenu.DialogResult <> DialogResult.Abort Then

                    ' This blocks until the form closes, so FK01_Finalize runs only after the user
                    ' leaves the screen.
                    Application.Run(defMenu)

                End If
            End Using

            ' 違う画面になった場合を考え、ここでコネクションクローズ
            FK01.FK01_Finalize()
            ' Leaving from inside Try still runs the Finally block.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a trace built here is Main itself. The message therefore names Main, not
            ' the method where the exception arose.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
            Exit Sub

        Finally
            ' This covers both the exception path and any text left in strErrMsg by the
            ' initialization call.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bolMu = True Then
                ' This pairs with the successful WaitOne above.
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
