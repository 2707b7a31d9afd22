' Drives a form that restores its window layout and a bank-file folder from an INI file, prepares
' a protected grid for imported deposit rows, and switches its screen between an initial input
' state and a result state. The constructor runs first: it reads INI values, calls SetSpdDefine
' for grid styles and column visibility, and stores four data-access objects built on the main
' connection in MDL_D73_001. Load then registers the program as active, sets shortcuts and enters
' Init mode through SubChangeMode. SubChangeMode keeps m_mode and the F5–F11 button states in
' step, and FormClosing relies on that: a close is confirmed only while F5 is enabled. FormClosing
' then writes the window layout and folder back to the same INI keys. Every method with a Try
' block reports failures by filling strErrMsg and showing it once in Finally.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Data.OleDb
Imports AdvanceSoftware.VBReport
Imports GrapeCity.Win.Editors
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_D73_001
    Inherits FRM_COM01_001

    'スタイル名
    Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"

    'EXCELレイアウト設定
    ''' <summary>
    ''' All four layouts share start row 7, 43 rows per page and 35 detail rows per page, leaving 8
    ''' rows for headings and totals. They differ only in column count: 8, 11, 12 and 15.
    ''' </summary>
    Const C_DSN_START_ROW_irainin_tesu_nasi As Integer = 7          '１行目の行番号
    ''' <summary>
    ''' If detail rows start at row 7 and are one row apart, the 35th detail lands on row 41 (7 + 35
    ''' - 1), which leaves rows 42 and 43 of a 43-row page after the last detail.
    ''' </summary>
    Const C_DSN_ROWS_irainin_tesu_nasi As Integer = 1               '１明細あたりの行数
    Const C_DSN_COLS_irainin_tesu_nasi As Integer = 8               '１明細あたりの列数
    Const C_DSN_PAGEROW_irainin_tesu_nasi As Integer = 43           '１ページあたりの行数
    Const C_DSN_MEI_CNT_irainin_tesu_nasi As Integer = 35           '１ページあたりの明細行

    ''' <summary>
    ''' Same start row, rows per detail, page size and details per page as the set above; only the
    ''' name suffix differs.
    ''' </summary>
    Const C_DSN_START_ROW_irainin_tesu_ari As Integer = 7          '１行目の行番号
    Const C_DSN_ROWS_irainin_tesu_ari As Integer = 1               '１明細あたりの行数
    Const C_DSN_PAGEROW_irainin_tesu_ari As Integer = 43           '１ページあたりの行数
    Const C_DSN_MEI_CNT_irainin_tesu_ari As Integer = 35           '１ページあたりの明細行

    ''' <summary>
    ''' A third set with the same start row, rows per detail and page size as the first two.
    ''' </summary>
    Const C_DSN_START_ROW_koza_tesu_nasi As Integer = 7          '１行目の行番号
    Const C_DSN_ROWS_koza_tesu_nasi As Integer = 1               '１明細あたりの行数
    Const C_DSN_PAGEROW_koza_tesu_nasi As Integer = 43           '１ページあたりの行数
    Const C_DSN_MEI_CNT_koza_tesu_nasi As Integer = 35

    ''' <summary>
    ''' A fourth set, again with start row 7, one row per detail and 43 rows per page.
    ''' </summary>
    Const C_DSN_START_ROW_koza_tesu_ari As Integer = 7          '１行目の行番号
    Const C_DSN_ROWS_koza_tesu_ari As Integer = 1               '１明細あたりの行数
    Const C_DSN_PAGEROW_koza_tesu_ari As Integer = 43           '１ページあたりの行数
    Const C_DSN_MEI_CNT_koza_tesu_ari As Integer = 35


    ' ---------------------------------------------------------------------------------
    '   定数区画
    ' ---------------------------------------------------------------------------------
    'EXCEL変換用定数
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"    'XLS帳票リンク元ファイル名
    ''' <summary>
    ''' Declared Public, so code outside this class can read the macro name together with the
    ''' workbook name above.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"   'XLS帳票変換マクロ名

    ' ---------------------------------------------------------------------------------
    '   変数定義
    ' ---------------------------------------------------------------------------------

    Private m_mode As MyMode

    ''' <summary>
    ''' Dataset field; none of this code assigns or reads it.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Row and column last recorded for the editor; FormClosing passes them back to ShowEditor when
    ''' a close is cancelled, and substitutes 0,0 if the row is negative.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Cleared in the constructor before any control setup runs.
    ''' </summary>
    Private m_curEditor As Control

    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Counter for rows written to the spreadsheet output; nothing here sets it.
    ''' </summary>
    Private m_xlsOutRowCount As Integer               'EXCEL出力行数
    ''' <summary>
    ''' Built in the constructor from the program ID and name, e.g. ID "D73" and name "Import" give
    ''' "FkHb_ListFmtD73_Import.xlsx".
    ''' </summary>
    Private m_ExcelTemplateNm As String     'EXCEL雛形ファイル名

    'Define格納用変数
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' These fields mirror the per-layout constants above (rows per detail, columns, rows per page,
    ''' details per page), plus a sheet name for the chosen layout.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_MeiCnt As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' The base form is constructed before InitializeComponent creates this form's own
        ' controls.
        MyBase.New()

        ' フォームの表示
        InitializeComponent()

        ' An empty message means success; Finally shows the message only when something filled it.
        Dim strErrMsg As String = ""
        Dim strTmp As String = ""

        ' Any exception here, including CInt on a non-numeric INI value, is caught, shown in
        ' Finally, and marks the form Abort.
        Try
            '-------------------------------------------------------
            'アイコン変更
            '-------------------------------------------------------
            Me.Icon = System.Drawing.Icon.ExtractAssociatedIcon(Process.GetCurrentProcess.MainModule.FileName)

            '-------------------------------------------------------
            '画面タイトル設定
            '-------------------------------------------------------
            Me.Text = Me.lblFrmTitle.Text

            '-------------------------------------------------------
            '変数初期化
            '-------------------------------------------------------
            m_curEditor = Nothing

            '-------------------------------------------------------
            'コントロール初期化
            '-------------------------------------------------------
            'メンバーのiniファイルよりサイズ、位置を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                ' WindowState is saved as the enum's number through CStr, so "2" means Maximized
                ' and "1" means Minimized; a saved Minimized state applies nothing, so the form
                ' opens with its designer size.
                If strTmp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strTmp = CStr(FormWindowState.Minimized) Then
                Else
                    ' Only for a Normal state; each of width, height, top and left is read
                    ' separately, and a missing or empty key keeps the designer value for that
                    ' property.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then
                        Me.Width = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then
                        Me.Height = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then
                        Me.Top = CInt(strTmp)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then
                        Me.Left = CInt(strTmp)
                    End If
                End If
            End If

            'FBデータディレクトリ
            txtBankFileDir.Text = ""
            ' Unlike the size keys, an empty value is accepted here; if the read fails the text
            ' box stays empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "BankFileDir", strTmp) = 0 Then
                txtBankFileDir.Text = strTmp.Trim
            End If

            'EXCEL雛形ファイル名を設定
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            ' Each call moves a panel to the back of the z-order, so pnlTitle ends up furthest
            ' back. Docking lays out back-most controls first, which lets the title and footer
            ' panels take their edges before pnl1 fills what remains.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '一覧部分を中央に配置、Top、Bottom、Left、Rightを0にする。
            pnl1.Dock = DockStyle.Fill
            ' Panel, inner panel and grid are each set to Fill, so the grid takes up all the space
            ' left in pnl1.
            pnlItiran.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            'スプレッドシート設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message, so the form is only marked Abort.
                Me.DialogResult = DialogResult.Abort
                ' Exit Sub inside Try still runs Finally, but strErrMsg is empty there, so no
                ' second message appears; the data-access objects below are not created on this
                ' path.
                Exit Sub
            End If

            '2017/02/20　金融機関マスター検索用
            MDL_D73_001.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            ' These objects also share FK01.gcnnMain and are stored as fields of MDL_D73_001, so
            ' other code in that module uses them instead of opening its own connections.
            MDL_D73_001.m_clsKoza = New CLS_M24_Koza(FK01.gcnnMain)
            MDL_D73_001.m_clsNengo = New CLS_C21_Nengo(FK01.gcnnMain)
            MDL_D73_001.m_clsNyk = New ReceiptDataAccess(FK01.gcnnMain)

        Catch ex As Exception
            ' ※例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' Frame 0 of a StackTrace created inside the Catch is the current method, so the
            ' message names this form type and its constructor.
            strErrMsg = ex.Message + vbCrLf & vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' ※必要があれば、例外の発生・未発生に関係なく、実行する処理

            ' エラーが発生している場合、メッセージ出力
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The Abort result lets the code that opened the form detect that construction
                ' failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    Private Sub FRM_D73_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            'メインPGをアクティブにする
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, MyBase.Handle, strErrMsg) < 0 Then
                ' Leaving the Try by GoTo still runs Finally, which shows the message
                ' FK01_UpdateActivePG wrote into strErrMsg; shortcuts and Init mode are skipped.
                GoTo ExitPart
            End If

            'ショートカットは共通設定にまとめる(FRM_COM01(共通ロジック))
            CtlDef.SetShortcuts(Me, GcShortcut1, {txtItiranNum.Name, txtItiranCd.Name}, True)

            'モードセット処理
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            ' ※例外が発生した時の処理
            SubChangeMode(MyMode.InitErr)
            ' The screen is switched to the error state before the message is built, so the panel
            ' is already hidden and the buttons disabled when the message box appears.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message + vbCrLf & vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' ※必要があれば、例外の発生・未発生に関係なく、実行する処理

            ' エラーが発生している場合、メッセージ出力
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
' Jump target for a failed activation; it sits after End Try, so the Finally block has already
' run.
ExitPart:
    End Sub

    ''' <summary>
    ''' フォームクローズ処理
    ''' </summary>
    Private Sub FRM_D73_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim intRet As Integer                                           '関数戻り値

        'クローズ確認
        If btnF5.Enabled = True Then

            ' Confirmation is asked only while F5 is enabled, which SubChangeMode allows only in
            ' Result mode. No is the default button, so Enter does not close the form.
            If MessageBox.Show("終了してよろしいですか？", "FB入金インポート", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                e.Cancel = True
                '実行時エラーとならないようにする為の処理
                If m_curRow < 0 Then
                    ' ShowEditor is passed 0,0 instead of a negative row.
                    ShowEditor(0, 0)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
                ' Returning here skips the log entry and all INI writes, so a cancelled close
                ' saves nothing.
                Exit Sub
            End If
        End If

        '(2013/9/26)ログファイル出力 --------------START-----
        'PGI002ログファイル出力関数
        FK01.FK01_WriteOpeLog("終了", "")
        '(2013/9/26)ログファイル出力 ---------------END------

        'メンバーのiniファイルにサイズ、位置情報を書き込む
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Each return code overwrites intRet and none is checked, so a failed write does not stop
        ' the form closing. Width and height are saved even when maximized, but the constructor
        ' applies them only to a Normal state.
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        'FBデータディレクトリ
        intRet = Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "BankFileDir", txtBankFileDir.Text.Trim)

        ' Runs after the window and folder keys above have been written.
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' キー押下処理
    ''' </summary>
    Private Sub FRM_D73_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' While a dropdown is open, keys go to it, so F1 does not start a search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            '何もしない。
        ElseIf Me.Enabled = True Then
            Select Case e.KeyCode

                'F1押下時
                Case Keys.F1
                    ' Handled marks F1 as processed so it is not also handled as an ordinary key.
                    e.Handled = True
                    ' The click handler is called directly with Nothing for sender and event args.
                    btnSearch_Click(Nothing, Nothing)

                Case Else
                    '何もしない

            End Select

        End If
    End Sub

    ''' <summary>
    ''' スプレットシート定義
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRet As Integer
        ' Preset to failure; only reaching the end of the Try block sets 0, so any Exit Try or
        ' exception returns -255.
        SetSpdDefine = -255

        Try
            'スプレットシートの動作環境設定
            spd1.TabStripPolicy = TabStripPolicy.Never
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            'ブロック選択なし
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            'セル番地表記設定
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '1つのセル範囲選択設定
            With spd1.ActiveSheet.Models.Selection
                ' Only one cell at a time can be selected, which matches the block selection being
                ' turned off above.
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With

            spd1.ActiveSheet.OperationMode = OperationMode.Normal

            'Col2までのセルを固定する
            spd1_Sheet1.FrozenColumnCount = 2

            'セル操作不可
            With spd1_Sheet1
                ' With the sheet protected, cells with locked styles cannot be edited, while the
                ' corner and both headers are explicitly left unlocked.
                .Protect = True
                .SheetCorner.DefaultStyle.Locked = False
                .RowHeader.DefaultStyle.Locked = False
                .ColumnHeader.DefaultStyle.Locked = False
            End With

            '自動計算設定がOFFの場合
            If FK01.gunyFB_NYUKIN_TESURYO_AUTO = 0 Then

                ' Column indexes start at zero, so the 6th to 8th columns are hidden when the
                ' automatic fee setting is 0.
                spd1_Sheet1.Columns(5).Visible = False
                spd1_Sheet1.Columns(6).Visible = False
                spd1_Sheet1.Columns(7).Visible = False
            End If

            '依頼人手数料→口座手数料の順に表示の対象
            If FK01.gunyFB_NYUKIN_SEARCH_SEQSK = 0 Then

                ' The two-argument Columns call covers every column from the first index through
                ' 16. With setting 0 column 10 is shown and that range hidden; any other value
                ' does the reverse.
                spd1_Sheet1.Columns(10).Visible = True
                spd1_Sheet1.Columns(C_DSN_COLS_irainin_tesu_ari, 16).Visible = False

            Else

                spd1_Sheet1.Columns(10).Visible = False
                spd1_Sheet1.Columns(C_DSN_COLS_irainin_tesu_ari, 16).Visible = True

            End If

            'チェックボックス（中央）スタイル追加
            intRet = SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHECK, strErrMsg,
                                                        False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            ' Exit Try goes straight to Finally with the helper's message in strErrMsg, so the
            ' message is shown and the result stays -255.
            If intRet <> 0 Then Exit Try

            '文字列（左寄せ）スタイル追加
            intRet = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, strErrMsg,
                                                    255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            ' Same pattern: on failure the remaining styles are not added.
            If intRet <> 0 Then Exit Try

            '文字列（中央）スタイル追加
            intRet = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_CENTER, strErrMsg,
                                                    255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            ' Same pattern for the centred text style.
            If intRet <> 0 Then Exit Try

            '通貨（右寄せ）
            intRet = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_CURRENCY, 0,
                                                        -99999999999, 99999999999, True,
                                                        strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Normal)
            ' Currency cells allow 0 decimals and values between -99999999999 and 99999999999
            ' (eleven nines).
            If intRet <> 0 Then Exit Try

            With spd1.ActiveSheet

            End With

            ' Exit Function inside Try still runs Finally, but the empty message means nothing is
            ' shown.
            SetSpdDefine = 0
            Exit Function

        Catch ex As Exception
            ' ※例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message + vbCrLf & vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' ※必要があれば、例外の発生・未発生に関係なく、実行する処理

            ' エラーが発生している場合、メッセージ出力
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 画面モード設定
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""
        ' Holds the container passed to SetChildCtrlEnabled; that parameter is ByRef.
        Dim ctl2ます As Windows.Forms.Control

        Try
            ' Each mode sets the visibility of panels and the grid and the state of F5–F11
            ' together, so the buttons never go out of step with what is on screen.
            Select Case PI_Mode
                ' The whole working panel is hidden and every function button from F5 to F11 is
                ' disabled, so an error leaves nothing to operate.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) 'F5実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) 'F6実行
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) 'F7実行
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) 'F8実行
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) 'F9実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) 'F10実行
                    pnlPrint.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'F11実行
                ' Header inputs are enabled, while the grid, its footer and the print panel stay
                ' hidden with F5–F11 disabled until a result exists; focus goes to the folder box.
                Case MyMode.Init
                    pnl1.Visible = True

                    ctl2ます = pnlItiranHead
                    SetChildCtrlEnabled(ctl2ます, True)

                    spd1.Visible = False
                    pnlItiranFoot.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) 'F5実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) 'F6実行
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) 'F7実行
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) 'F8実行
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) 'F9実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) 'F10実行
                    pnlPrint.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'F11実行

                    Me.ActiveControl = txtBankFileDir

                ' Header inputs are locked while results are shown; only F5, F6 and F10 become
                ' usable, and enabling F5 is what makes FormClosing ask for confirmation.
                Case MyMode.Result

                    ctl2ます = pnlItiranHead
                    SetChildCtrlEnabled(ctl2ます, False)

                    spd1.Visible = True
                    pnlItiranFoot.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse) 'F5実行
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse) 'F6実行
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) 'F7実行
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) 'F8実行
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) 'F9実行
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) 'F10実行
                    pnlPrint.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) 'F11実行

                    Me.ActiveControl = spd1
                ' Changes no controls; only m_mode below records it.
                Case MyMode.Changed

                Case Else
                    strErrMsg = "入力パラメータが不正です。PI_Mode = " + CStr(PI_Mode)

            End Select

            ' Reached for every value that does not throw, so m_mode holds the last mode
            ' requested.
            m_mode = PI_Mode

        Catch ex As Exception
            ' ※例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            strErrMsg = ex.Message + vbCrLf & vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' ※必要があれば、例外の発生・未発生に関係なく、実行する処理

            ' エラーが発生している場合、メッセージ出力
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 子コントロールを含めたEnabled設定
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <param name="PI_ChildEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)
        Dim aCtrl As Windows.Forms.Control

        ' Only direct children are visited here; nesting is handled by the recursive call below.
        For Each aCtrl In PI_Container.Controls
            Select Case True
                ' Listed input controls and buttons take the given state directly.
                Case TypeOf aCtrl Is Ctl_GcColorText,
                        TypeOf aCtrl Is Ctl_GcColorNum,
                        TypeOf aCtrl Is Ctl_GcColorDate,
                        TypeOf aCtrl Is Ctl_GcColorCombo,
                        TypeOf aCtrl Is Ctl_GcCdBox,
                        TypeOf aCtrl Is Ctl_ColorCheck,
                        TypeOf aCtrl Is Ctl_ColorRadio,
                        TypeOf aCtrl Is Windows.Forms.Button

                    aCtrl.Enabled = PI_ChildEnabled

                ' Panels and group boxes are not disabled themselves; the method descends into
                ' them instead, so labels and other unlisted controls keep their current state.
                Case TypeOf aCtrl Is Windows.Forms.Panel,
                            TypeOf aCtrl Is Windows.Forms.GroupBox
                    Dim strTMp As String = aCtrl.Name

                    ' Containers with no children are skipped rather than recursed into.
                    If aCtrl.HasChildren = True Then
                        Call SetChildCtrlEnabled(aCtrl, PI_ChildEnabled)
                    End If

                Case Else
                    'Do Nothing

            End Select
        Next

    End Sub

    ''' <summary>
    ''' 画面初期化部品
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    ''' <summary>
    ''' Grid configured in SetSpdDefine; SubChangeMode shows it only in Result mode.
    ''' </summary>
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Named, together with txtItiranCd, in the SetShortcuts call in Load.
    ''' </summary>
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents btnSansyo_BankFileDir As System.Windows.Forms.Button
    ''' <summary>
    ''' Its trimmed text is written to the INI key BankFileDir on close and read back in the
    ''' constructor.
    ''' </summary>
    Friend WithEvents txtBankFileDir As Ctl_GcColorText
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents GcNumberValidator1 As GrapeCity.Win.Editors.GcNumberValidator
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnReadFile As System.Windows.Forms.Button
    Friend WithEvents txtItiranCd As Ctl_GcCdBox
    ''' <summary>
    ''' Footer shown and hidden together with the grid by SubChangeMode.
    ''' </summary>
    Friend WithEvents pnlItiranFoot As System.Windows.Forms.Panel
    Friend WithEvents lblTaisyoGai_Count As System.Windows.Forms.Label
    Friend WithEvents lblTaisyo_Count As System.Windows.Forms.Label
    Friend WithEvents lblAll_Count As System.Windows.Forms.Label
    Friend WithEvents lblTaisyoGai_Kin As System.Windows.Forms.Label
    Friend WithEvents lblTaisyo_Kin As System.Windows.Forms.Label
    Friend WithEvents lblAll_Kin As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblFuriInfo As System.Windows.Forms.Label
    ''' <summary>
    ''' Made visible only in Result mode; hidden in Init and InitErr.
    ''' </summary>
    Friend WithEvents pnlPrint As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Radio buttons are among the types SetChildCtrlEnabled enables or disables when they sit
    ''' inside the container it is given.
    ''' </summary>
    Friend WithEvents radPrint_Off As Ctl_ColorRadio
    Friend WithEvents radPrint_On As Ctl_ColorRadio
    Friend WithEvents radPrint_All As Ctl_ColorRadio
End Class
