''' <summary>
''' Holds the program-wide constants and shared state for the order detail report, and starts the
''' application. Main takes a named system mutex so that only one copy runs. It then sets up the
''' shared FK01 environment under the program ID, logs the start, and runs the main form unless the
''' form's construction left DialogResult at Abort. Whatever text ends up in strErrMsg is shown in
''' the Finally block before FK01_Finalize runs, and the mutex is released only when this run
''' acquired it. The public fields, such as m_Joken and m_defaultJoken, are module-level state that
''' the rest of the program reads and fills.
''' </summary>
Module MDL_LU06_Main

    Public Const C_MSGBOX_TITLE As String = "受注明細表"
    Public Const C_PG_ID As String = "LU06"
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "得意先別受注明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_2 As String = "商品別受注明細表　(２行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_2 As String = "担当者別受注明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "得意先別受注明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別受注明細表　(１行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別受注明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_ZAN As String = "受注残明細表"
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "受注合計表"
    Public Const C_XLS_SHEET_NM_TOK_2 As String = "得意先別受注明細表２"
    Public Const C_XLS_SHEET_NM_HIN_2 As String = "商品別受注明細表２"
    Public Const C_XLS_SHEET_NM_TAN_2 As String = "担当者別受注明細表２"
    Public Const C_XLS_SHEET_NM_TOK_1 As String = "得意先別受注明細表１"
    Public Const C_XLS_SHEET_NM_HIN_1 As String = "商品別受注明細表１"
    Public Const C_XLS_SHEET_NM_TAN_1 As String = "担当者別受注明細表１"
    Public Const C_XLS_SHEET_NM_ZAN As String = "受注残明細表"
    Public Const C_XLS_SHEET_NM_GOKEI As String = "受注合計表"
    Public Const C_USER_JOKEN_MAX As Integer = 20
    ''' <summary>
    ''' The leading backslash lets this name be joined directly after a folder path that has no
    ''' trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' The HYO pair equals the DataStartLine 8 and PageRowCount 60 that Joken.Initialize sets as
    ''' defaults, while the GOU pair starts at the same row but fits 56 rows per page.
    ''' </summary>
    Public Const MC_DSN_HYO_START_ROW As Integer = 8
    Public Const MC_DSN_HYO_PAGEROW As Integer = 60
    Public Const MC_DSN_GOU_START_ROW As Integer = 8
    Public Const MC_DSN_GOU_PAGEROW As Integer = 56

    Private m_mutex As Threading.Mutex
    Public m_Joken As OrderCellCatalog.Joken
    Public m_DefaultJokenCount As Integer
    Public m_ExcelTemplateNm As String
    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_defaultJoken As New List(Of String)

    ''' <summary>VB標準 Mainルーチン</summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim mutexInstanceAppName As String
        Dim bolInstanceMutex As Boolean = False

        Try

            'mutexを利用し、アプリケーションの二重起動をチェックする
            bolInstanceMutex = False
            ' The mutex name is the folder path plus the executable name with every backslash
            ' removed. For example, folder C:\App and assembly LU06 give C:AppLU06.exe, so copies
            ' started from the same folder compete for one name.
            mutexInstanceAppName = Replace(My.Application.Info.DirectoryPath &
                                           My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Threading.Mutex(False, mutexInstanceAppName)

            ' A zero timeout makes WaitOne return at once; False means another process already
            ' owns the mutex.
            If (m_mutex.WaitOne(0, False) = False) Then
                bolInstanceMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)

                'アプリケーションを終了
                Application.Exit()
                ' Exit Try still runs the Finally block, so FK01_Finalize is called, but
                ' ReleaseMutex is skipped because bolInstanceMutex is still False.
                Exit Try
            End If
            ' Set only after ownership is confirmed, because Finally releases the mutex on this
            ' flag and releasing a mutex that is not owned throws.
            bolInstanceMutex = True

            ' Both calls must come before any form is created, so they sit ahead of the
            ' FRM_LU06_001 construction below.
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'イニシャライズ処理
            FK01.gstrPgID = C_PG_ID
            Dim iRetCD As Integer = FK01.FK01_Initialize(True, strErrMsg)

            ' A nonzero result ends startup without opening a form; Finally still shows any text
            ' in strErrMsg and calls FK01_Finalize.
            If iRetCD <> 0 Then
                Exit Try
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            'フォームの生成
            Using MainForm As New FRM_LU06_001
                ' Abort set during construction means the form could not load, so Run is skipped
                ' and Using still disposes the form.
                If MainForm.DialogResult = DialogResult.Abort Then
                    'メインフォームをロードできない場合は終了
                Else
                    '初期画面の表示
                    Application.Run(MainForm)
                End If
            End Using


        Catch ex As Exception
            Dim st As New StackTrace() '現メソッド呼出し元の情報を取得
            ' Frame 0 of a trace created here is Main itself, so the message names Main rather
            ' than the method where the exception arose.
            Dim stFrame As StackFrame = st.GetFrame(0) '先頭のフレームは現メソッドの情報
            strErrMsg = (ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ToString)

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                                C_MSGBOX_TITLE,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
            'アプリケーション終了処理
            Call FK01.FK01_Finalize()

            If bolInstanceMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' One named setting entry. It is filled either from raw values with SetItem or from an
    ''' FK01.gtypUnyoInfo with CopyItem; neither method sets CAPTION.
    ''' </summary>
    Public Structure typKinouInfo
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

        Public Sub SetItem(PI_TanCd As String,
                           PI_PGID As String,
                           PI_Key As String,
                           PI_KeyNm As String,
                           PI_Val As String,
                           PI_HenkoOk As Integer,
                           PI_HyojiOk As Integer,
                           Optional PI_Bikou1 As String = "",
                           Optional PI_Bikou2 As String = "",
                           Optional PI_Bikou3 As String = "")

            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            ' UNYO_VAL_New starts equal to UNYO_VAL in both fill methods, so the two differ only
            ' after UNYO_VAL_New is later changed.
            UNYO_VAL_New = PI_Val
            ' Only exactly 1 gives True; 0, 2 or -1 all give False, and the same rule applies to
            ' PI_HyojiOk.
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
        ''' Declared ByRef, but it only reads from PI_Unyo and never changes it.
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

End Module
