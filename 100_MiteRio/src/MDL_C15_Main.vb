' Entry point for a single-instance Windows Forms program: a named mutex built from the
' executable's path decides whether this copy may run. If another copy holds the mutex, it warns
' the user and stops. Otherwise it runs FK01_Initialize, writes a start entry to the operation
' log, shows OperationSettingsForm as the main window, and calls FK01_Finalize once that form
' closes. The public module fields hold shared state that any code in the project can reach.
Option Strict Off
Option Explicit On


Module MDL_C15_Main

    ''' <summary>
    ''' Used as the caption of every message box that Main shows.
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "運用設定"
    ''' <summary>
    ''' Copied into gstrPgID before initialization; the other program IDs below are not used in
    ''' Main.
    ''' </summary>
    Public Const C_PG_ID As String = "C15"
    Public Const C_PG_ID_TOKHIN As String = "M54"
    Public Const C_PG_ID_SIRHIN As String = "M55"
    Public Const C_PG_ID_SURHIN As String = "M56"
    Public Const C_PG_ID_SWK_SETTEI_YAYOI As String = "C81"
    Public Const C_PG_ID_SWK_SETTEI_BUGYO_I As String = "C83"
    Public Const C_PG_ID_SWK_SETTEI_DAIJIN As String = "C84"
    Public Const C_PG_ID_SWK_SAKUSEI_YAYOI As String = "F21"
    Public Const C_PG_ID_SWK_SAKUSEI_BUGYO_I As String = "F23"
    Public Const C_PG_ID_SWK_SAKUSEI_DAIJIN As String = "F24"

    ' Webレポート
    Public Const C_PG_ID_WEBREPORT_ADD_ACCOUNT As String = "F92"
    Public Const C_PG_ID_WEBREPORT_KOKAI_SETTEI As String = "F93"

    'プログラム多重起動禁止チェック用
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' Module-level, so it lasts for the whole run and starts as Nothing until assigned.
    ''' </summary>
    Public m_unyoData As System.Data.DataSet

    Public _taxCalculator As CLS_M01_Kazei

    Public m_kengenUpd As Boolean

    ''' <summary>
    ''' Each list is created empty when the module loads, so it can be appended to without a null
    ''' check.
    ''' </summary>
    Public m_listZeiSansyutu As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '消費税集計
    Public m_listZeiKeisan As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '消費税計算
    Public m_listKazeiUriCd As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '課税売上げコード
    Public m_listKazeiSirCd As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '課税仕入れコード
    Public m_listHikazeiUriCd As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '非課税売上げコード
    Public m_listHikazeiSirCd As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '非課税仕入れコード
    Public m_listInpTanKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '入力単位区分
    Public m_listYukoZaikoKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '有効在庫区分
    Public m_listTokhinTankaKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '特定品単価区分
    Public m_listSirhinTankaKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '仕入品単価区分
    Public m_listTanaSurKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '棚卸処理区分
    Public m_listTanaHou As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '提示棚卸方法
    Public m_listCalcLastSirTnk As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) 'LAST仕入単価計算方法
    Public m_listGenkaHou As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '原価集計方法
    Public m_listZaikoKjn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '在庫開始日基準
    Public m_listZandakaDispKbn As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '残高表示区分
    Public m_listKnskInitJigyou As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '科目設定初期表示(事業)
    Public m_listKnskInitUriNounyu As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '科目設定初期表示(売上納入)
    Public m_listKnskInitUriHin As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '科目設定初期表示(売上品)
    Public m_listKnskInitSirChokuso As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '科目設定初期表示(仕入直送)
    Public m_listKnskInitSirHin As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '科目設定初期表示(仕入品)
    Public m_listMailSecurity As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) 'メールのセキュリティ
    Public m_listSuruSinai As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) 'する/しない
    Public m_listCheck3Type As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '3点チェックの警告区分
    Public m_listFbNyukinFormat As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) 'FBデータ入金取込で出力するデータを指定する
    Public m_listFbNyukinSearch As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) 'FBデータ入金取込で適切なレコードを選択出来ない場合
    Public m_listSyosuKeta As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '小数点以下のの取扱区分
    Public m_listPrdKaisoCount As List(Of MstDef.gtypValList) = New List(Of MstDef.gtypValList) '原価集計で階層コードが段ずれ
    Public gcnnWebReportOp As Com01

    <STAThread()>
    Public Sub Main()

        '██ローカル変数定義
        Dim strErr As String = ""
        Dim mtxName As String
        Dim blnMutexLocked As Boolean = False

        Try

            blnMutexLocked = False
            ' For a folder C:\App and assembly X, the joined string is C:\AppX.exe, and removing
            ' backslashes gives C:AppX.exe. A backslash in a mutex name is read as a namespace
            ' prefix such as Global\, so it cannot appear elsewhere. Copies started from different
            ' folders get different names and do not block each other.
            mtxName = System.Text.RegularExpressions.Regex.Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\\", "")
            m_mutex = New System.Threading.Mutex(False, mtxName)

            ' A zero timeout makes WaitOne return at once, and False means another process owns
            ' the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                '既に起動している場合
                blnMutexLocked = False
                System.Windows.Forms.MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
            Else
                'このプログラムが起動していない場合
                blnMutexLocked = True
                '通常起動
                System.Windows.Forms.Application.EnableVisualStyles()
                ' This must be called before any window is created, or Windows Forms throws.
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                gstrPgID = C_PG_ID 'PG-ID
                ' Exit Sub still passes through Finally, so the mutex is released and any
                ' non-empty strErr is shown.
                If FK01_Initialize(True, strErr) <> 0 Then
                    Exit Sub
                End If

                ' Written only after initialization succeeds.
                Call FK01_WriteOpeLog("起動", "")

                ' Using disposes the form after Run returns, even if the form was never shown.
                Using frmC15_001 = New OperationSettingsForm
                    ' If the form's DialogResult is already Abort after construction, the message
                    ' loop is skipped and execution goes straight to finalization.
                    If Not frmC15_001.DialogResult = DialogResult.Abort Then
                        'メインフォームへ遷移
                        System.Windows.Forms.Application.Run(frmC15_001)
                    End If
                End Using

                ' Reached only after the form closes or is skipped. An exception thrown earlier
                ' skips finalization.
                Call FK01_Finalize() '終了処理

            End If

        Catch ex As Exception
            ' A new StackTrace describes the current call stack rather than where the exception
            ' was thrown, so frame 0 is Main itself.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
            If strErr <> "" Then
                System.Windows.Forms.MessageBox.Show(strErr, C_MSGBOX_TITLE,
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            ' The mutex is released only by the copy that acquired it, because ReleaseMutex throws
            ' for a thread that does not own the mutex.
            If blnMutexLocked Then
                'Mutexを解放
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
