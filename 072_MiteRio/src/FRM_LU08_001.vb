' Builds the daily sales-and-receipts tally screen: the user enters a slip-date range and an
' optional customer-code range, and the aggregate button (or F1) validates them, refills the
' WLU08_URI_NIKKEI work table from the sales and receipt builders, loads the result into m_ds
' through GetData, and shows each DataTable of m_ds on its own copy of a hidden template sheet.
' m_Joken is the shared state: GetUriNikkeiData copies the inputs into it, and the print and Excel
' headers read it later, so output reflects the last aggregation rather than what is currently
' typed. F10 renders m_ds into the Excel design template through XlsxReport1 page by page, then
' previews or prints it, and F11 exports the grid; SubChangeMode enables both only in the Hyoji
' mode. Window layout, the preview choice and the detail settings are read from the program ini
' file at construction and written back when the form closes.
Imports MiteRio.MDL_LU08_001


''' <summary>
''' フォームクラス(FRM_LU08_001)
'''     売上入金日計表
''' </summary>
''' <remarks></remarks>
Public Class FRM_LU08_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Used as the caption of every message box, as the preview title and file name, and as the
    ''' document name fetched from XlsxReport1 for printing.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "売上入金日計表"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ''' <summary>
    ''' Only the centered-text and currency styles are registered by SetSpdDefine, and ShowData
    ''' applies them to columns 0-1 and 2-16.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"

    Private Const C_ROWS_KEI As Integer = 1                  '出力行数(合計行)
    Private Const C_XLS_SHEET_NM As String = "売上入金日計表"
    ''' <summary>
    ''' First design row of the detail area in the template; PrintData and PrintKeisen compute the
    ''' current output row as C_DSN_START_ROW + m_xlsOutRowCount - 1.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 8
    Private Const C_DSN_ROWS As Integer = 1
    ''' <summary>
    ''' Matches colIdx.ListEnd, so the bold and border ranges span columns 1 through 17, one per
    ''' grid column.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 17
    ''' <summary>
    ''' Page height in template rows; Page.Repeat copies rows 1..47 for each page, and KaiPage
    ''' starts a new page once 8 + m_xlsOutRowCount reaches 47, which gives 39 detail rows per page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 47
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Records the last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode                                                'フォームの処理モード
    ''' <summary>
    ''' Holds the aggregation result; GetUriNikkeiData disposes and recreates it on every run,
    ''' ShowData turns each table into a grid sheet, and PrintData writes every table's rows to the
    ''' report in order.
    ''' </summary>
    Private m_ds As DataSet = Nothing

    ''' <summary>
    ''' Condition text for output headers; it is cleared and rebuilt before each print (single line
    ''' via Append) and each Excel export (two lines via AppendLine).
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder
    ''' <summary>
    ''' Detail row position within the current report page; PrintData increments it after each row
    ''' and KaiPage resets it to 0 on a page break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Design file name built in the constructor from the program ID and name; PrintCommon looks
    ''' for it under gstrXlsDirNm and stops with a message if it is absent.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' InitErr hides the panel and disables the function keys, Init shows the input panel with no
    ''' output keys, and Hyoji additionally enables F10 and F11 once data is on screen.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' 列インデックス
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum colIdx As Integer
        ''' <summary>
        ''' Grid column layout: 0-1 are date and weekday text, 2-8 are the sales amounts and 9-16
        ''' the receipt amounts; ShowData fills 2 + j from m_uriCol and 9 + j from m_nykCol, so
        ''' those arrays must follow this order.
        ''' </summary>
        DenYmd = 0         '0:日付
        Youbi                   '1:曜日
        Uri_Uriage            '2:売上
        Uri_Henpin            '3:返品
        Uri_Nebiki            '4:値引
        Uri_Keihi             '5:経費
        Uri_JunUri          '6:純売上
        Uri_Zei               '7:消費税
        Uri_Gokei            '8:合計
        Nyk_Genkin                '9:現金
        Nyk_Kogitte          '　10:小切手
        Nyk_Furikomi         '　11:振込
        Nyk_Tegata           '　12:手形
        Nyk_Tesuryo          '　13:支払手数料
        Nyk_Nebiki            '　14:値引
        Nyk_Sosai_Nado    '　15:相殺等
        Nyk_Gokei           '　16:合計
        ListEnd = 17
    End Enum

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        '-----------------------
        '目的：フォームLoad前処理
        '引数：なし
        '戻値：なし
        '-----------------------
        Dim msg As String = ""    'エラーメッセージ
        Dim iniValue As String = ""
        Try
            ' The content panel stays hidden while the layout is restored and is made visible
            ' later when Load switches to Init mode.
            Me.Text = lblFrmTitle.Text
            'フォームの表示は最後に行う
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill
            pnlDetail.Dock = DockStyle.Fill

            'フォームの大きさ、座標を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", iniValue) = 0 And iniValue <> "" Then
                ' FormClosing stores the state as its integer value, and CStr of the enum gives
                ' the same numeric text, so the comparison matches.
                If iniValue = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf iniValue <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniValue) = 0 And iniValue <> "" Then
                        Me.Width = CInt(iniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniValue) = 0 And iniValue <> "" Then
                        Me.Height = CInt(iniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", iniValue) = 0 And iniValue <> "" Then
                        Me.Top = CInt(iniValue)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniValue) = 0 And iniValue <> "" Then
                        Me.Left = CInt(iniValue)
                    End If
                End If
            End If
            ' Preview defaults to on; only an explicit "0" in the ini turns it off, so a missing
            ' or unreadable key means preview.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", iniValue) = 0 And iniValue = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' For example, with program ID X and name Y the template is FkHb_ListFmtX_Y.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" + FK01.gstrPgID + "_" + FK01.gstrPgNm + ".xlsx"

            '検索条件の初期化
            m_Joken.Initialize()

            'イニファイルから以前閉じたときの処理区分を読込む
            ReadIni()

            'フォームの表示は最後に行う
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until SubChangeMode(Hyoji) or ShowData shows it after a
            ' successful aggregation.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' If the styles cannot be registered, the default date and customer fields below are
            ' left unset.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' The From date defaults to day 01 of the current month in yyyyMMdd form; the
            ' invariant culture keeps the digits Gregorian and ASCII regardless of locale.
            txtDenYmd_F.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            ' The current yyyyMM followed by 99 is passed to Com06_99toDD, and its result becomes
            ' the default To date.
            txtDenYmd_T.Text = Com06.Com06_99toDD(txtDenYmd_F.Text.Substring(0, 6) + "99")
            txtTokskCd_Fr.Text = ""
            txtTokskCd_To.Text = ""
            lblTokskRm_F.Text = ""
            lblTokskRm_T.Text = ""
        Catch ex As Exception
            ' Every handler in this form builds its message the same way: the exception text
            ' followed by the declaring type and name of the method that caught it, taken from
            ' frame 0 of the current stack trace.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the form as failed to initialise, so a caller showing it modally can see
                ' that setup did not complete.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU08_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim msg As String = ""    'エラーメッセージ
        Try
            ' A negative result stops loading with the form left hidden; if it also filled msg,
            ' the Finally block switches to InitErr.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then Exit Sub
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Shows the input panel, disables the output keys and puts focus on the From date.
            SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any load failure leaves the panel hidden and every function key out of use.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロース処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU08_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '------------
        'フォームクロース処理
        '------------
        FK01.FK01_WriteOpeLog("終了", "")
        '画面サイズをiniファイルへ保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' Size and position are saved even when the form is maximized or minimized; the
        ' constructor ignores them in those states.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' Saved as "1"/"0" so the constructor's check for "0" restores the same choice next time.
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '詳細設定値をiniファイルへ保存
        WriteIni()

    End Sub

    ''' <summary>
    ''' フォームのキー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU08_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        'ドロップダウン中は、ファンクションキーを無効にする
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse Me.Enabled = False Then Exit Sub
        ' F1 runs the same aggregation as the button; it is ignored while a dropdown is open or
        ' the form is disabled during processing.
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' スプレッドの明細部初期設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim msg As String = ""    'エラーメッセージ
        ' Stays -255 unless every step completes; both style helpers report their own message
        ' through msg, which the Finally block shows.
        SetSpdDefine = -255
        '------------
        'スプレッド設定
        '------------
        Try
            'タブをスプレッドの上に表示する
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            'シート切り替え時にフォーカスを特定のセルに移すインジケータの設定
            SpdComm.SetFocusIndicator(spdMain)
            'IMEモードの設定
            SpdComm.ChangeInputmap(spdMain)
            '参照スタイル
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '操作モード
            spdMain.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            ' The grid has no row header; the first two columns carry the date and weekday
            ' instead.
            spdMain.ActiveSheet.RowHeader.Visible = False

            '共通のスタイルを登録する（テキスト、数値等）
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function

            ' Amount cells accept values between -99999999999999 and 99999999999999,
            ' right-aligned.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, msg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function

            ' Sheet 0 is kept as a hidden template; ShowData clones it for each result table and
            ' deletes every other sheet before each display.
            spdMain.Sheets(0).Visible = False

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 詳細ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim frm As FRM_LU08_002 = Nothing
        Dim msg As String = ""    'エラーメッセージ

        Try
            ' Opens the detail-settings dialog; anything other than OK leaves the current result
            ' untouched.
            frm = New FRM_LU08_002

            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' The form is disabled before rerunning the aggregation; btnSearch_Click re-enables it
            ' in its own Finally block.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Reruns the aggregation so the grid reflects the settings just confirmed.
            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 集計ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim msg As String = ""    'エラーメッセージ

        Try
            ' Disabling the form also suppresses F1 in the KeyDown handler until the Finally block
            ' below re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '検索条件のチェック
            If FncErrCheck() < 0 Then Exit Sub

            ' The log records the raw text box values, before GetUriNikkeiData trims them into
            ' m_Joken.
            FK01.FK01_WriteOpeLog("集計", "伝票日付: " + txtDenYmd_F.Text + " ～ " + txtDenYmd_T.Text + ", 得意先コード: " + txtTokskCd_Fr.Text + " ～ " + txtTokskCd_To.Text)

            ' The progress dialog has three stages: work-table creation, data editing and grid
            ' display; ShowData advances stage index 2.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ作成中", "データ編集中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Resetting to Init first disables F10/F11 so a failed or cancelled run cannot print
            ' the previous result.
            SubChangeMode(MyMode.Init)
            'ワークテーブルに抽出データを作成する
            If GetUriNikkeiData() < 0 Then Exit Sub
            ' A first table with one row or none counts as no result, and the grid is hidden
            ' rather than showing a lone row.
            If m_ds.Tables(0).Rows.Count <= 1 Then
                'データが一件も取得できなかった時
                spdMain.Visible = False
                msg = "集計結果は０件でした。"
                SubChangeMode(MyMode.Init)
                Exit Sub
            End If
            '画面に表示
            If ShowData() < 0 Then Exit Sub

            'フォーカスを自社本体へ移す
            FK01_FncToTopGamen(Me.Handle, msg)

            ' On success the progress dialog is closed here; early exits leave it open for the
            ' Finally block to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Only a complete run reaches Hyoji, which enables printing and Excel output and shows
            ' the grid.
            SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Closes the progress dialog on every early exit or exception; errors while
                ' closing are swallowed so the form is still re-enabled below.
                If m_frmSyori IsNot Nothing Then
                    'フォーカスを自社本体へ移す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Runs on every path, including validation failure and cancellation, so the form never
            ' stays disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索条件のエラーチェックを行う
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim msg As String = ""    'エラーメッセージ

        FncErrCheck = -255

        Try
            ' Checks stop at the first failure, focus the offending field and return -255; both
            ' dates are required, while each customer code is optional.
            If txtDenYmd_F.Text.Trim = "" Then
                ActiveControl = txtDenYmd_F
                msg = "伝票日付(From)の入力は必須です"
            ElseIf txtDenYmd_T.Text.Trim = "" Then
                ActiveControl = txtDenYmd_T
                msg = "伝票日付(To)の入力は必須です"
                '範囲指定チェック（伝票日付）
            ElseIf txtDenYmd_F.Text > txtDenYmd_T.Text Then
                ActiveControl = txtDenYmd_F
                msg = "伝票日付の範囲指定が不正です"
            ElseIf txtTokskCd_Fr.Text <> "" And txtTokskCd_To.Text <> "" AndAlso txtTokskCd_Fr.Text > txtTokskCd_To.Text Then
                ActiveControl = txtTokskCd_Fr
                msg = "得意先の範囲指定が不正です"
            Else
                Return 0
            End If

            ' The form is re-enabled before the message box so the box and the focused field can
            ' be used; the caller's Finally re-enables it again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            msg = ""            '後続で再度メッセージ表示させないため
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 引数の処理区分になるよう、画面の項目、ボタンをセットする
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim msg As String = ""    'エラーメッセージ
        Try
            ' F5 to F9 are out of use in every mode; only the Hyoji branch enables output.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False                'グリッド非表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True                 '画面表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ActiveControl = txtDenYmd_F

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' Printing (F10) and Excel output (F11) become available only once data is
                    ' displayed.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    ActiveControl = spdMain
                Case Else
                    ' An unknown value is still stored in m_mode below, after the message is
                    ' prepared.
                    msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F5処理（開く）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6処理（閉じる）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' F8処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10処理（印刷）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        '---------------------------
        'F10のクリック処理
        '---------------------------
        Dim msg As String = ""    'エラーメッセージ
        Try
            ' The form is disabled for the whole print; the Finally block restores it and the
            ' system default printer.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "伝票日付: " + txtDenYmd_F.Text + " ～ " + txtDenYmd_T.Text + ", 得意先コード: " + txtTokskCd_Fr.Text + " ～ " + txtTokskCd_To.Text)

            Dim prevPrinter As String = ""
            Dim wanUse As Boolean = False
            Dim wanPrinter As String = ""
            ' The printer used last time is read from the ini to be checked first.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prevPrinter)    '前回使用プリンタを取得

            Dim sPrinterNm As String = ""
            ' A non-empty result is used directly; otherwise the printer returned through
            ' wanPrinter is tried.
            sPrinterNm = Com02.Com02_CheckWanPrinter(prevPrinter, wanPrinter, wanUse)    'Check使えるプリンタ(wanPrinter)
            If sPrinterNm = "" Then
                sPrinterNm = wanPrinter
                ' Without a usable printer, direct printing is cancelled, but preview still
                ' continues with an empty printer name.
                If chkPreview.Checked = False Then
                    If sPrinterNm = "" Then
                        MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_GAMEN_NAME, MessageBoxButtons.OK)
                        Exit Sub  'プリンタ名がとれなかったときは、抜ける
                    End If
                End If
            End If

            ' The chosen printer becomes the default for the duration of printing; the Finally
            ' block puts back FK01.gstrDefaultPrinterNm.
            FK01_SetDefaultPrinter(sPrinterNm)

            ' False means the Excel sheet-name cell is not filled; on failure PrintCommon's
            ' message is shown by the Finally block.
            If PrintCommon(False, msg) < 0 Then Exit Sub

            ' The preview form receives the rendered XlsxReport1 document and either shows it
            ' modally or sends it straight to the printer, depending on the preview check box.
            Using frmView As New FRM_COM01_Preview(C_GAMEN_NAME, gstrMyTmpDirNm & "\" & C_GAMEN_NAME, sPrinterNm)
                frmView.SetDocument(XlsxReport1.GetDocument(C_GAMEN_NAME))
                If chkPreview.Checked = True Then
                    'プレビューありの時
                    frmView.ShowDialog(Me)
                Else
                    '直接印刷する
                    frmView.PrintDirect()
                End If
            End Using

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Runs on every path, so a failed or cancelled print still restores the default
            ' printer.
            FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)


            Try
                If m_frmSyori IsNot Nothing Then
                    'フォーカスを自社本体へ移す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11処理(Excel出力）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim msg As String = ""    'エラーメッセージ
        Try
            ' An empty active sheet stops the export before the form is disabled; the message is
            ' shown in Finally.
            If spdMain.ActiveSheet.RowCount = 0 Then
                msg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "伝票日付: " + txtDenYmd_F.Text + " ～ " + txtDenYmd_T.Text + ", 得意先コード: " + txtTokskCd_Fr.Text + " ～ " + txtTokskCd_To.Text)


            '検索条件の作成
            m_prtJoken.Length = 0
            ' The condition header uses the values saved in m_Joken by the last aggregation, plus
            ' the customer name labels currently on screen.
            m_prtJoken.AppendLine("伝票日付: " + Com06.Com06_DayFmt(m_Joken.DenYmdFr) + "～" + Com06.Com06_DayFmt(m_Joken.DenYmdTo) + " ")
            m_prtJoken.AppendLine("得意先: " + m_Joken.TokskCdFr + lblTokskRm_F.Text + " ～ " + m_Joken.TokskCdTo + lblTokskRm_T.Text + " ")

            ' The grid itself, with its current sheets, is what Com08.SetExceDirectOut receives,
            ' together with the condition text and this screen's name.
            Com08.SetExceDirectOut(Me, C_GAMEN_NAME, spdMain, m_prtJoken, msg)


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    'フォーカスを自社本体へ移す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷用エクセルファイルに対する印刷作業を行う
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        PrintCommon = -255
        Try
            '----------------
            '引数のチェック
            '----------------
            PO_ErrMsg = ""

            ' A nonzero result from the existence check means the design template is missing;
            ' printing stops before any report work starts.
            If Com05.Com05_CheckFileExist(gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If

            '処理中ダイアログのオープン
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)


            '検索条件の作成
            m_prtJoken.Length = 0
            ' The condition text is rebuilt on one line from m_Joken, so it always describes the
            ' last completed aggregation.
            m_prtJoken.Append("伝票日付: " + Com06.Com06_DayFmt(m_Joken.DenYmdFr) + "～" + Com06.Com06_DayFmt(m_Joken.DenYmdTo) + " ")
            m_prtJoken.Append("得意先: " + m_Joken.TokskCdFr + "～" + m_Joken.TokskCdTo + " ")

            ' PrintData shows its own error message, so an early exit here leaves PO_ErrMsg empty
            ' and the caller displays nothing further.
            If PrintData(PI_ForExcel) < 0 Then Exit Function

            'フォーカスを自社本体へ移す
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Closing the dialog and clearing the field here means the caller's Finally block
            ' finds nothing left to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 画面の入力値に従い印刷処理を行う
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    Private Function PrintData(PI_ForExcel As Boolean) As Integer
        Dim msg As String = ""    'エラーメッセージ
        Dim dt As DataTable
        Dim ktiIdxKid As Integer    '出力行のオフセット

        PrintData = -255

        Try
            With XlsxReport1
                ' The progress bar range is set from the total number of rows.
                Dim maxRow As Integer = 0
                ' The progress maximum is the total row count of all tables; CountUp(0) advances
                ' it once per printed row.
                For Each tbl As DataTable In m_ds.Tables
                    maxRow += tbl.Rows.Count
                Next
                m_frmSyori.SetBarValue(maxRow, 0, 0)
                ' The report opens the design template, works on the sheet named by
                ' C_XLS_SHEET_NM, and copies rows 1..47 as the first page.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, C_XLS_SHEET_NM)
                .Report.File()         'Open
                .Page.Start(C_XLS_SHEET_NM, "1")
                .Page.Repeat(1, C_DSN_PAGEROW)

                'タイトル(CELL_REPORT定義名と同一)
                '会社コード、名
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = Com06.Com06_DayFmt(m_Joken.DenYmdFr) + "～" + Com06.Com06_DayFmt(m_Joken.DenYmdTo)

                '作成日
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"

                ' Page headers are named cells in the template; the group code and name for the
                ' first page come from the first row of the first table.
                .Cell("**グループコード").Value = m_ds.Tables(0).Rows(0).Item("KEY_CD")               'グループキーコード
                .Cell("**グループ名称").Value = m_ds.Tables(0).Rows(0).Item("KEY_NM")               'グループキー名称
                If PI_ForExcel Then
                    ' Only for Excel output, the sheet-name cell receives the trimmed first group
                    ' code and name joined by a space.
                    .Cell("**エクセル出力時改シート名").Value = CStr(m_ds.Tables(0).Rows(0).Item("KEY_CD")).Trim & " " & CStr(m_ds.Tables(0).Rows(0).Item("KEY_NM")).Trim      '改シート印刷にて活用（拡張印刷用）　※改シート印刷にて使用の場合、改シート名称にて使用する
                End If

                ' The counter must start at 0 so the first row lands on the first detail row and
                ' KaiPage measures from the top of the page.
                m_xlsOutRowCount = 0                                'データカウンター

                For i = 0 To m_ds.Tables.Count - 1
                    dt = m_ds.Tables(i)

                    ' Each table after the first starts on a forced new page whose headers carry
                    ' that table's own group code and name.
                    If i <> 0 Then KaiPage(CStr(dt.Rows(0).Item("KEY_CD")), CStr(dt.Rows(0).Item("KEY_NM")), True, PI_ForExcel)

                    For j = 0 To dt.Rows.Count - 1
                        'ページの区切り
                        KaiPage(CStr(dt.Rows(0).Item("KEY_CD")), CStr(dt.Rows(0).Item("KEY_NM")), False, PI_ForExcel)

                        ' Row offset from the first detail row; every named cell below is written
                        ' at this offset within the current page.
                        ktiIdxKid = m_xlsOutRowCount

                        ' Number formats are set per row before the values, so each amount cell
                        ' shows thousands separators.
                        .Cell("**売上", 0, ktiIdxKid).Attr.Format = "#,##0"    '売上金額
                        .Cell("**返品", 0, ktiIdxKid).Attr.Format = "#,##0"    '返品金額
                        .Cell("**売上値引", 0, ktiIdxKid).Attr.Format = "#,##0"    '売上値引金額
                        .Cell("**経費", 0, ktiIdxKid).Attr.Format = "#,##0"    '経費金額
                        .Cell("**純売上", 0, ktiIdxKid).Attr.Format = "#,##0"    '純売上金額
                        .Cell("**消費税", 0, ktiIdxKid).Attr.Format = "#,##0"    '消費税金額
                        .Cell("**売上合計", 0, ktiIdxKid).Attr.Format = "#,##0"    '売上合計金額
                        .Cell("**現金", 0, ktiIdxKid).Attr.Format = "#,##0"                '現金
                        .Cell("**小切手", 0, ktiIdxKid).Attr.Format = "#,##0"          '小切手
                        .Cell("**振込", 0, ktiIdxKid).Attr.Format = "#,##0"            '振込
                        .Cell("**手形", 0, ktiIdxKid).Attr.Format = "#,##0"                '手形
                        .Cell("**支払手数料", 0, ktiIdxKid).Attr.Format = "#,##0"      '支払手数料
                        .Cell("**入金値引", 0, ktiIdxKid).Attr.Format = "#,##0"        '入金値引
                        .Cell("**相殺等", 0, ktiIdxKid).Attr.Format = "#,##0"            '相殺等
                        .Cell("**入金合計", 0, ktiIdxKid).Attr.Format = "#,##0"         '入金合計

                        ' Values come from the MD and YOUBI columns and the column-name constants
                        ' shared through MDL_LU08_001; cell names follow the template.
                        .Cell("**日付", 0, ktiIdxKid).Value = dt.Rows(j).Item("MD")                                       '日付
                        .Cell("**曜日", 0, ktiIdxKid).Value = dt.Rows(j).Item("YOUBI")                                  '曜日
                        .Cell("**売上", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_URIAGE)                        '売上
                        .Cell("**返品", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_HENPIN)                         '返品
                        .Cell("**売上値引", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_NEBIKI)                '売上値引
                        .Cell("**経費", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_KEIHI)                             '経費
                        .Cell("**純売上", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_JUN_URIAGE)            '純売上
                        .Cell("**消費税", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_ZEI)                            '消費税
                        .Cell("**売上合計", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_URI_GOKEI)                '売上合計
                        .Cell("**現金", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_GENKIN)                        '現金
                        .Cell("**小切手", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_KOGITTE)                '小切手
                        .Cell("**振込", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_FURIKOMI)                'フリ込み
                        .Cell("**手形", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_TEGATA)                        '手形
                        .Cell("**支払手数料", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_TESURYO)      '支払手数料
                        .Cell("**入金値引", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_NEBIKI)              '入金値引
                        .Cell("**相殺等", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_SOSAI_NADO)          '相殺等
                        .Cell("**入金合計", 0, ktiIdxKid).Value = dt.Rows(j).Item(C_NYK_GOKEI)                '入金合計


                        ' Rows labelled 合計 or 全社計 are the total rows and are printed bold across
                        ' all 17 columns.
                        If CStr(dt.Rows(j).Item("MD")) = "合計" Or CStr(dt.Rows(j).Item("MD")) = "全社計" Then
                            Dim nLine As Integer = (C_DSN_START_ROW + m_xlsOutRowCount) - 1
                            .Pos(1, nLine, C_DSN_COLS, nLine + 0).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold  '太字
                        End If

                        '罫線の設定
                        If PrintKeisen() < 0 Then Exit Function

                        '++++++++++++++++++
                        '常駐型の改修対応↓
                        '++++++++++++++++++
                        m_xlsOutRowCount += 1

                        ' Advances progress stage 0 once per row; DoEvents lets the cancel
                        ' button's click be processed.
                        m_frmSyori.CountUp(0)

                        '常駐型タイトルバー制御  ホイール等で、コマ送りされるとカウントが狂う為、スレッドにてカウント制御→countUp(n)のカウント指定でカウントアップを行う
                        Application.DoEvents()
                        ' A cancel stops output with -255; the message is shown in Finally, and
                        ' SubF10Syori closes the progress dialog.
                        If m_frmSyori.CancelClicked Then
                            msg = "処理を中止しました。"
                            Exit Function
                        End If
                        '++++++++++++++++++
                        '常駐型の↑
                        '++++++++++++++++++

                    Next

                Next

                ' Ending the page and report completes the document that SubF10Syori later fetches
                ' by name.
                .Page.End()
                .Report.End()
            End With

            PrintData = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Page.End and Report.End are called again on every path so a failed run leaves no
                ' report open; errors from the repeated call are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 改ページ処理
    ''' </summary>
    ''' <param name="PI_GroupCd"></param>
    ''' <param name="PI_GroupRm"></param>
    ''' <param name="PI_MustKaiPage"></param>
    ''' <param name="PI_ReplaceKaiSheetNm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KaiPage(PI_GroupCd As String, PI_GroupRm As String, PI_MustKaiPage As Boolean, PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim pagePrintRowCount As Integer
        ' Position the next row would take on the page; for example, after 39 rows 39 + 8 = 47
        ' reaches C_DSN_PAGEROW and forces a break before row 40.
        pagePrintRowCount = m_xlsOutRowCount + C_DSN_START_ROW                  '出力終了行＋行数

        With XlsxReport1
            ' A break happens when the caller forces one for a new table or when the page is full;
            ' otherwise nothing changes.
            If PI_MustKaiPage = True Or pagePrintRowCount >= C_DSN_PAGEROW Or pagePrintRowCount + 0 > C_DSN_PAGEROW Then
                '改ページ
                .Page.Next(True)                                                    '改ページcommand
                .Page.Repeat(1, C_DSN_PAGEROW)

                'タイトル(CELL_REPORT定義名と同一)
                '会社コード、名
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = Com06.Com06_DayFmt(m_Joken.DenYmdFr) + "～" + Com06.Com06_DayFmt(m_Joken.DenYmdTo)
                .Cell("**グループコード").Value = PI_GroupCd                        'グループキーコード　　※改ページ時
                .Cell("**グループ名称").Value = PI_GroupRm                           'グループキー名称　　　※改ページ時

                '作成日
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"

                ' The sheet-name cell is replaced only on forced breaks in Excel mode, so row
                ' overflow keeps the same sheet name.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then .Cell("**エクセル出力時改シート名").Value = PI_GroupRm      '改シート印刷にて活用（拡張印刷用）
                ' Resetting the counter makes the next row start again at C_DSN_START_ROW on the
                ' new page.
                m_xlsOutRowCount = 0                                        'クリア

            End If
        End With
    End Function

    ''' <summary>
    ''' データがある行に罫線をセット
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer
        Dim msg As String = ""    'エラーメッセージ
        PrintKeisen = -255
        Try
            '罫線の設定 Start
            With XlsxReport1
                ' The border box covers columns 1..17 of the row just written, computed the same
                ' way as the bold range in PrintData, before the counter is incremented.
                Dim border As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim sCol As Integer = 1
                Dim sRow As Integer = C_DSN_START_ROW + m_xlsOutRowCount - 1
                Dim eCol As Integer = sCol + C_DSN_COLS - 1
                Dim eRow As Integer = sRow + 0
                '1.縦線 右
                .Pos(sCol, sRow, eCol, eRow).Attr.LineRight(border, AdvanceSoftware.VBReport.xlColor.NO_COLOR)
                '2.横線 上
                .Pos(sCol, sRow, eCol, sRow).Attr.LineTop(border, AdvanceSoftware.VBReport.xlColor.NO_COLOR)
                '3.横線 下
                .Pos(sCol, eRow, eCol, eRow).Attr.LineBottom(border, AdvanceSoftware.VBReport.xlColor.NO_COLOR)
                '4.縦線 左
                .Pos(sCol, sRow, sCol, eRow).Attr.LineLeft(border, AdvanceSoftware.VBReport.xlColor.NO_COLOR)
                '7.合計右端の縦線
                .Pos(eCol, sRow, eCol, eRow).Attr.LineRight(border, AdvanceSoftware.VBReport.xlColor.NO_COLOR)

            End With

            PrintKeisen = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 注釈ありの場合（エラー）　エラーメッセージダイアログオープン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are passed with their event arguments to
        ' Com02.Com02_JudgeVBReportError for handling.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' 伝票日付(To)入力時に、伝票日付(From)より小さい場合
    '''  伝票日付(From)を転記
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenYmd_F_Validated(sender As Object, e As EventArgs) Handles txtDenYmd_F.Validated
        ' An empty To compares lower than any From, so leaving From fills an empty To; for
        ' example, a From of 20xx0510 with a blank To becomes 20xx0510 to 20xx0510.
        If txtDenYmd_T.Text < txtDenYmd_F.Text Then
            txtDenYmd_T.Text = txtDenYmd_F.Text
        End If
    End Sub

    ''' <summary>
    ''' 自動補填
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtTokskCd_Fr.Validated
        ' Same string comparison as for dates; the name label is copied along with the code so the
        ' To label matches the new To code.
        If txtTokskCd_To.Text < txtTokskCd_Fr.Text Then
            txtTokskCd_To.Text = txtTokskCd_Fr.Text
            lblTokskRm_T.Text = lblTokskRm_F.Text
        End If
    End Sub

    ''' <summary>
    ''' ワークテーブルを作成する
    ''' </summary>
    ''' <returns></returns>
    Private Function GetUriNikkeiData() As Integer
        Dim msg As String = ""    'エラーメッセージ
        GetUriNikkeiData = -255

        Try
            '画面入力項目をグローバルに格納
            With m_Joken
                ' The trimmed inputs are stored here, and printing and Excel headers read them
                ' later, so those headers show the last aggregated conditions.
                .DenYmdFr = Trim(txtDenYmd_F.Text)               '伝票日付
                .DenYmdTo = Trim(txtDenYmd_T.Text)
                .TokskCdFr = Trim(txtTokskCd_Fr.Text)
                .TokskCdTo = Trim(txtTokskCd_To.Text)
            End With

            'ワークテーブルをクリア
            If Fk06.FK06_ClearWkTbl("WLU08_URI_NIKKEI", msg) <> 0 Then Exit Function

            'ワークテーブルの作成
            m_frmSyori.SetBarValue(2, 0, 0)

            '売上データ
            For i = 0 To MDL_LU08_001.m_uriCol.Length - 1
                ' The work table is filled once per sales column in m_uriCol, then once per
                ' receipt column; the first failure stops with -255.
                If FncMakeWkTbl_Uri(MDL_LU08_001.m_uriCol(i), msg) < 0 Then Exit Function
            Next

            ' Each of the two work-table stages advances the bar and gives the user a chance to
            ' cancel before the next stage.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                Exit Function
            End If

            '入金データ
            For i = 0 To MDL_LU08_001.m_nykCol.Length - 1
                If FncMakeWkTbl_Nyk(MDL_LU08_001.m_nykCol(i), msg) < 0 Then Exit Function
            Next

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                Exit Function
            End If

            ' The previous result is disposed only after both work-table stages succeed; a cancel
            ' or failure above leaves it untouched.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()

            ' GetData fills the new DataSet from the work table; btnSearch_Click then checks its
            ' first table for rows.
            If GetData(m_ds, msg) < 0 Then Exit Function

            Return 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 取得データ表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim msg As String = ""    'エラーメッセージ
        ShowData = -255
        Try
            ' The grid stays hidden while sheets are rebuilt; the Finally block shows it again on
            ' every path.
            spdMain.Visible = False

            ' Without page breaks by group the tab strip is always shown; with them, tabs appear
            ' as needed.
            If m_Joken.kaiPage = False Then
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            End If

            ' Sheet 0 is activated first so every data sheet from index 1 up can be removed,
            ' leaving only the hidden template.
            spdMain.ActiveSheetIndex = 0
            'データシートのみにする
            For i As Integer = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(i)
            Next

            ' The progress maximum is the total row count across all tables, advanced once per
            ' displayed row.
            Dim max_row As Integer = 0
            For i = 0 To m_ds.Tables.Count - 1
                max_row += m_ds.Tables(i).Rows.Count
            Next

            m_frmSyori.SetBarValue(max_row, 0, 0)


            For s = 0 To m_ds.Tables.Count - 1
                Dim dt As DataTable = m_ds.Tables(s)

                Dim mySheet As FarPoint.Win.Spread.SheetView = Nothing
                ' Serializing the template sheet to XML and loading it back gives an independent
                ' sheet with the same columns and named styles for each table.
                mySheet = DirectCast(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "temp"), "temp"), FarPoint.Win.Spread.SheetView)
                If mySheet Is Nothing Then
                    msg = "シートのコピーに失敗しました"
                    Exit Function
                End If

                ' The sheet is named after the table, passed through SpdComm.CheckSameSheetNm with
                ' the existing sheets of spdMain.
                mySheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, dt.TableName, False, 0)
                mySheet.Visible = True
                spdMain.Sheets.Add(mySheet)
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)
                ' The copy keeps the template's columns but starts with no rows; rows are added
                ' one per data row below.
                spdMain.ActiveSheet.RowCount = 0

                With spdMain.ActiveSheet

                    For ii = 0 To dt.Rows.Count - 1
                        'データ表示
                        .AddRows(.RowCount, 1)

                        ' Date and weekday use the centered text style; columns 2-16 use the
                        ' currency style registered in SetSpdDefine.
                        .Cells(ii, 0, ii, 1).StyleName = C_STYLENAME_TEXT_CENTER
                        .Cells(ii, 2, ii, 16).StyleName = C_STYLENAME_CURRENCY

                        .Cells(ii, colIdx.DenYmd).Text = dt.Rows(ii).Item("MD").ToString
                        .Cells(ii, colIdx.Youbi).Text = dt.Rows(ii).Item("YOUBI").ToString


                        '売上金額関連
                        For j As Integer = 0 To m_uriCol.Length - 1
                            ' Column 2 + j lines up with colIdx.Uri_Uriage when j = 0; values go
                            ' through CDec before being placed in the cell.
                            .Cells(ii, 2 + j).Value = CDec(dt.Rows(ii).Item(m_uriCol(j)))
                        Next

                        '入金金額関連
                        For j As Integer = 0 To MDL_LU08_001.m_nykCol.Length - 1
                            ' Receipt amounts start at column 9, colIdx.Nyk_Genkin, in m_nykCol
                            ' order.
                            .Cells(ii, 9 + j).Value = CDec(dt.Rows(ii).Item(MDL_LU08_001.m_nykCol(j)))
                        Next

                        ' Advances the third progress stage once per row; a cancel stops with -255
                        ' and leaves the sheets built so far.
                        m_frmSyori.CountUp(2)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            msg = "処理を中止しました。"
                            Exit Function
                        End If
                    Next


                    ' With page breaks by group, the last table keeps two highlighted frozen
                    ' trailing rows and each other table one; otherwise each sheet keeps one.
                    If m_Joken.kaiPage Then
                        If s <> m_ds.Tables.Count - 1 Then
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        Else
                            .FrozenTrailingRowCount = 2
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        End If
                    Else
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    End If
                End With

            Next

            ' Index 1 is the first data sheet, since index 0 is the hidden template.
            spdMain.ActiveSheetIndex = 1

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs even after an error or cancel, so a partly built grid is shown.
            spdMain.Visible = True
        End Try

    End Function

    ''' <summary>
    ''' iniファイル読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        Dim msg As String = ""    'エラーメッセージ
        Dim tempStr As String = ""
        ReadIni = -255

        Try
            'iniファイルから詳細設定地を取得（集計処理用）

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "kaiPage", tempStr) = 0 And tempStr = "1" Then
                'この値を詳細設定の初期値とする
                m_Joken.kaiPage = True

                ' With page breaks on, the group key defaults to Toksk and is replaced by the
                ' stored integer when present.
                m_Joken.groupKey = enmGroupKey.Toksk
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "groupKey", tempStr) = 0 And tempStr <> "" Then
                    m_Joken.groupKey = CInt(tempStr)
                End If
            Else
                ' Without "1" for kaiPage, a stored groupKey is ignored and grouping resets to
                ' none.
                m_Joken.kaiPage = False                'デフォルト
                m_Joken.groupKey = enmGroupKey.none             'デフォルト
            End If
            ' Excluding all-zero rows defaults to on; only an explicit "0" turns it off.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "JogaiAllZero", tempStr) = 0 And tempStr = "0" Then
                m_Joken.JogaiAllZero = False
            Else
                m_Joken.JogaiAllZero = True
            End If

            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' iniファイル書込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        Dim msg As String = ""    'エラーメッセージ
        WriteIni = -255

        Try
            '詳細設定地をiniファイルへ書き込み（集計処理用）
            If m_Joken.kaiPage Then
                ' Written as "1"/"0" to match the "1" test in ReadIni.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "kaiPage", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "kaiPage", "0")
            End If
            ' The group key is stored as its integer value, the form ReadIni converts back with
            ' CInt.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "groupKey", CStr(CInt(m_Joken.groupKey)))

            ' Written as "1"/"0" so ReadIni's check for "0" restores the same choice next time.
            If m_Joken.JogaiAllZero Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "JogaiAllZero", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "JogaiAllZero", "0")
            End If
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
End Class
