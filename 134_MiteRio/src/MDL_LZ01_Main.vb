' Entry module for the in/out-stock detail report program. It holds report-wide constants (titles,
' sheet names, page layout rows, conversion macro names), shared screen state, and a structure for
' operational setting rows. Main uses a named mutex to stop a second copy starting. It then
' initializes the shared FK01 layer under this program's ID, runs the main form unless the form
' aborted while being built, and finalizes. Any error text is shown in a message box, and the
' mutex is released in Finally.
Imports VBReport.Document
Imports VBReport.CellReport
Imports FarPoint.Win.Spread

Module MDL_LZ01_Main

    Public Const C_MSGBOX_TITLE As String = "入出庫明細表"
    ''' <summary>
    ''' Main copies this ID into FK01.gstrPgID before calling FK01_Initialize.
    ''' </summary>
    Public Const ProgramId As String = "LZ01"                                   'ﾌﾟﾛｸﾞﾗﾑID

    ''' <summary>
    ''' 処理選択の既定作成文字列(画面表示・コンボボックス)
    ''' </summary>
    Public Const C_DEFAULT_JOKEN_SYO_2 As String = "処理別入出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(画面表示・コンボボックス)
    ''' </summary>
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別入出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(画面表示・コンボボックス)
    ''' </summary>
    Public Const C_DEFAULT_JOKEN_SYU_1 As String = "商品別出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(画面表示・コンボボックス)
    ''' </summary>
    Public Const C_DEFAULT_JOKEN_NYU_1 As String = "商品別入庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(画面表示・コンボボックス)
    ''' </summary>
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "入出庫合計表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(処理名)(エクセル出力時のシート名)
    ''' </summary>
    Public Const C_XLS_SHEET_NM_SYO_2 As String = "処理別入出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(処理名)(エクセル出力時のシート名)
    ''' </summary>
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別入出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(処理名)(エクセル出力時のシート名)
    ''' </summary>
    Public Const C_XLS_SHEET_NM_SYU_1 As String = "商品別出庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(処理名)(エクセル出力時のシート名)
    ''' </summary>
    Public Const C_XLS_SHEET_NM_NYU_1 As String = "商品別入庫明細表"

    ''' <summary>
    ''' 処理選択の既定作成文字列(処理名)(エクセル出力時のシート名)
    ''' </summary>
    Public Const C_XLS_SHEET_NM_GOKEI As String = "入出庫合計表"

    '----------------------------------------------------'
    ' 画面内で使用する情報                               '
    '----------------------------------------------------'
    Public m_frmSyori As FRM_COM09_001 = Nothing                                 'コンボボックス等が設定されたフォーム

    Public Const C_USER_JOKEN_MAX As Integer = 20

    'EXCELブック変換マクロ関連
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>
    ''' The leading backslash on the workbook file name lets it be appended straight to a folder
    ''' path; this macro is the one named inside that workbook.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '帳票(表全体)
    Public Const MC_DSN_HYO_START_ROW As Integer = 8                            'データの開始行
    ''' <summary>
    ''' The totals section starts on the same row but fits 56 rows per page against 60 for the main
    ''' table.
    ''' </summary>
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60                             '１ページに出力する行数
    '帳票(合計部分)
    Public Const MC_DSN_GOU_START_ROW As Integer = 8                            'データの開始行
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56                             '１ページに出力する行数

    ''' <summary>
    ''' Created in Main and kept for the whole run; it is released only if this process actually
    ''' acquired it.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' One operational setting row, filled either from raw values by SetItem or from an FK01 record
    ''' by CopyItem.
    ''' </summary>
    Structure typKinouInfo                                          'PGリスト
        Public PGID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public CAPTION As String
        Public UNYO_VAL As String
        Public HENKO_OK As Boolean
        Public DisplayAllowed As Boolean
        ''' <summary>
        ''' Both fill methods start this equal to UNYO_VAL, so the two differ only after something
        ''' changes this field.
        ''' </summary>
        Public UNYO_VAL_New As String
        Public Remark1 As String
        Public Remark2 As String
        Public Remark3 As String

#Region "項目設定"

        ''' <summary>
        ''' Only an exact 1 in PI_HenkoOk or PI_HyojiOk gives True; 0, 2, -1 or any other value
        ''' gives False.
        ''' </summary>
        Public Sub SetItem(PI_TanCd As String, PI_PGID As String, PI_Key As String, PI_KeyNm As String,
                           PI_Val As String, PI_HenkoOk As Integer, PI_HyojiOk As Integer,
                           Optional PI_Bikou1 As String = "", Optional PI_Bikou2 As String = "", Optional PI_Bikou3 As String = "")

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
                Me.DisplayAllowed = True
            Else
                Me.DisplayAllowed = False
            End If

            Me.Remark1 = PI_Bikou1
            Me.Remark2 = PI_Bikou2
            Me.Remark3 = PI_Bikou3

        End Sub

        ''' <summary>
        ''' 運用情報config項目からコピー
        ''' </summary>
        ''' <param name="PI_Unyo">運用情報config項目</param>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)

            Me.TAN_CD = PI_Unyo.TAN_CD
            Me.PGID = PI_Unyo.PGID
            Me.KEY_NM = PI_Unyo.KEY_NM
            Me.UNYO_KEY = PI_Unyo.UNYO_KEY
            Me.UNYO_VAL = PI_Unyo.UNYO_VAL
            Me.UNYO_VAL_New = PI_Unyo.UNYO_VAL

            ' The source record already holds these flags as Boolean values, so they are copied
            ' directly instead of converted as in SetItem.
            Me.HENKO_OK = PI_Unyo.HENKO_OK
            Me.DisplayAllowed = PI_Unyo.HYOJI_OK

            Me.Remark1 = PI_Unyo.BIKOU_1
            Me.Remark2 = PI_Unyo.BIKOU_2
            Me.Remark3 = PI_Unyo.BIKOU_3

        End Sub

#End Region

    End Structure

    Public m_Joken As MovementReportModule.Joken     '入出庫明細に対する選択条件

    Public m_defaultJoken As New List(Of String)
    ''' <summary>
    ''' 予めフォーム上に表示された既定条件の件数
    ''' </summary>
    ''' <remarks></remarks>
    Public m_DefaultJokenCount As Integer

    ''' <summary>
    ''' ユーザーが選択した条件に該当するエクセルテンプレートの名称
    ''' </summary>
    ''' <remarks></remarks>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    '''     プログラムの開始
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Sub Main()

        Dim strError As String = ""
        Dim bolMutex As Boolean
        Dim strMutex As String

        Try

            bolMutex = False
            ' Backslashes are stripped because a mutex name treats them as namespace separators.
            ' For example, folder "C:\Apps\X" and assembly "Sample" become "C:AppsXSample.exe".
            ' Copies installed in different folders therefore get different names and can run at
            ' the same time.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutex)

            ' With a zero timeout, WaitOne returns at once, and False means another process holds
            ' the mutex. bolMutex stays False so that Finally does not release a mutex this
            ' process never owned.
            If m_mutex.WaitOne(0, False) = False Then
                bolMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                bolMutex = True

                ' Visual style settings take effect only if made before any form is created, so
                ' they come before the main form is constructed.
                Call Application.EnableVisualStyles()
                Call Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = ProgramId

                '初期処理呼び出し
                If FK01.FK01_Initialize(True, strError) <> 0 Then
                    ' Exit Try skips both the form and FK01_Finalize; whatever text
                    ' FK01_Initialize put in strError is shown by the Finally block.
                    Exit Try
                End If

                ' The form may set DialogResult to Abort inside its constructor, and in that case
                ' Run is skipped; Using disposes the form either way.
                Using frmMain As New InOutDetailForm

                    '指定されたファイルが存在しなければコンストラクタ内でクローズされる
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        'メインフォームを実行する
                        Call Application.Run(frmMain)
                    End If

                End Using

                '終了処理呼び出し
                Call FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            ' The trace is taken here, so frame 0 is Main itself; the message names Main rather
            ' than the method that threw.
            Dim st As New StackTrace()
            strError = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetFrame(0).GetMethod.ToString

        Finally
            ' Reached on initialize failure, on an exception, or on normal exit; only a non-empty
            ' strError shows a message.
            If strError <> "" Then
                Call MessageBox.Show(strError, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Releasing a mutex not owned by this thread throws, so release happens only when
            ' WaitOne succeeded.
            If bolMutex = True Then
                Call m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub


End Module
